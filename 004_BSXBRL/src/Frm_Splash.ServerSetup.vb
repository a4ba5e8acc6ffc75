Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Runtime.Remoting
Imports System.Text
Imports System.Xml
Imports App
Imports Microsoft.Web.WebUtil

Partial Public Class Frm_Splash
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows progress, loads assembly info and pauses, then branches on XBRL.Type: 0 runs the local
    ''' activation or registration path and 1 runs the network-server setup. Every path that reaches
    ''' the end calls CloseDuplicateProcesses, but the branches that call Application.Exit followed
    ''' by Exit Sub skip it.
    ''' </summary>
    Private Sub RunStartupChecks()

        _progressValue += _progressStep
        ProgressBar1.Value = _progressValue
        ' Refresh and DoEvents let the progress bar repaint before the blocking steps that follow
        ' on the UI thread.
        Me.Refresh()
        Application.DoEvents()

        LoadAssemblyInfo()

        ' The two-second sleep blocks the UI thread, so DoEvents runs afterwards to handle the
        ' messages that queued up during the pause.
        Threading.Thread.Sleep(2000)
        Application.DoEvents()

        _progressValue += _progressStep
        ProgressBar1.Value = _progressValue


        If XBRL.Type = 0 Then


            ' The pending-restart flag is cleared before anything else, so it forces the
            ' registration dialog only once.
            If isSoftwareActivated() = False Or _restartPending = True Then
                _restartPending = False


                Me.Visible = False

                ShowError("END-1")

                Dim sObj As New ClsMain

                sObj.ShowRegister()
                ShowError("END-2")
                ' Activation is checked again because ShowRegister may have activated the software
                ' while the dialog was open.
                If isSoftwareActivated() = True Then

                    ' In compact mode, if 202105.tvv is present, the date update runs and
                    ' XBRL.Type becomes 1. This call has already chosen its branch, so the Type 1
                    ' server setup does not run here.
                    If AppSettings.IsCompact = True Then
                        If fs.Exists(Application.StartupPath + "\202105.tvv") = True Then

                            updateEncFYDate(Application.StartupPath + "\202105.tvv", Application.StartupPath + "\20210430.bsx", False)
                            XBRL.Type = 1
                        End If

                    End If

                    ' The update message and XML are produced only when LiveUpdateSize is strictly
                    ' greater. For example, 5 against 4 produces them, while 4 against 4 does not.
                    If AppSettings.LiveUpdateSize > AppSettings.UpdateSize Then
                        generateNewUpdateMessage()
                        createNewUpdteXml(AppSettings.LiveUpdateSize)
                    End If

                    RunStartupSequence()
                Else

                    ' A copy that is still unactivated continues only as a demo; otherwise
                    ' RunStartupSequence is never called.
                    If sObj.ChkIfDemo = True Then


                        ' Demo mode is set on both XBRL objects, and the copy is forced offline
                        ' with product type 0.
                        RemoteClass.XBRL.IsDemo = True
                        AppSettings.IsOffline = True

                        XBRL.IsDemo = True
                        XBRL.ProductType = 0

                        If AppSettings.LiveUpdateSize > AppSettings.UpdateSize Then
                            generateNewUpdateMessage()
                            createNewUpdteXml(AppSettings.LiveUpdateSize)
                        End If


                        RunStartupSequence()
                    End If


                End If

            Else



                If AppSettings.LiveUpdateSize > AppSettings.UpdateSize Then
                    generateNewUpdateMessage()
                    createNewUpdteXml(AppSettings.LiveUpdateSize)
                End If

                ' An already activated copy starts the worker thread before the main startup
                ' sequence.
                StartWorkerThread()

                RunStartupSequence()
            End If
        ElseIf XBRL.Type = 1 Then ' Network server

            ' With a restart pending, the network path only shows the demo-expired message and
            ' skips all server setup.
            If _restartPending = True Then
                _restartPending = False

                Dim decs As DialogResult = MessageBox.Show(MSG_INST_DEMO_EXPIRED)
            Else

                ' The server name always comes from setting.xbrl. If the ping fails, Yes reopens
                ' the database setup and No exits.
                If ConfigFileExists() = True Then

                    XBRL.ServerName = ReadServerName()
                    If Me.PingServerSystem() = False Then

                        If MessageBox.Show("Unable Connect Device '" + XBRL.ServerName + "' With Your System..Please Set Proper Network Configurations Or Set Same As XBRL SYSTEM", "SERVER UN-REACHABLE", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then

                            If ShowDatabaseSetup() = False Then
                                Dim result As MsgBoxResult = MsgBox("Oops!.. DataBASE Not Found On XBRL Server..Please Define With Proper Configurations !" + vbCrLf + "Progarm Will Restart For Proper Configurations (Note:-If Restart Is Not Possible ..Define DB Connection In Your XBRL Server or Copy DB In Your XBRL Server and Run Program with Your XBRL Setup Setting)", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
                                ' Application.Exit does not stop the current method, so Exit Sub
                                ' is needed to keep the remaining setup from running.
                                Application.Exit()
                                Exit Sub
                            End If


                        Else
                            Application.Exit()
                            Exit Sub
                        End If
                    End If

                Else
                    If ShowDatabaseSetup() = False Then
                        Dim result As MsgBoxResult = MsgBox("Oops!.. DataBASE Not Found On XBRL Server..Please Define With Proper Configurations !" + vbCrLf + "Progarm Will Restart For Proper Configurations (Note:-If Restart Is Not Possible ..Define DB Connection In Your XBRL Server or Copy DB In Your XBRL Server and Run Program with Your XBRL Setup Setting)", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
                        Application.Exit()
                        Exit Sub
                    End If

                End If

                ' The names are compared without regard to case. When this machine is the server
                ' itself, the helper process is launched and registration is tried up to three
                ' times.
                If LCase(XBRL.ServerName) = LCase(GetMyComputerName()) Then
                    Dim ds As Boolean = TryLaunchProcess()

                    Dim x As Integer
                    ' After Exit For, x holds the attempt that succeeded (1 to 3). If all three
                    ' attempts fail, the loop ends with x = 4, which is what the check below
                    ' detects.
                    For x = 1 To 3

                        If RegisterRemoteServer(XBRL.ServerName) = True Then
                            Exit For
                        End If

                    Next

                    If x > 3 Then
                        Dim decs As DialogResult = MessageBox.Show("Server Not Responsed On Network.." + XBRL.ServerName + MsgBox_SystemShut2)

                        Application.Exit()
                        Exit Sub
                    End If
                Else

                    ' A client machine makes only one registration attempt and exits if it fails.
                    If RegisterRemoteServer(XBRL.ServerName) = False Then

                        Dim decs As DialogResult = MessageBox.Show("Server Not Responsed On Network.." + XBRL.ServerName + MsgBox_SystemShut2)
                        Application.Exit()
                        Exit Sub
                    End If


                End If

                ' Only an activated copy continues past server registration; otherwise the method
                ' goes straight to CloseDuplicateProcesses.
                If isSoftwareActivated() = True Then

                    StartWorkerThread()

                    ' ReStoreCompMulti is filled in StartupSequence for PrivateXbrlFromWeb. The
                    ' file is restored only when CheckIfCompExist reports a company. Yes and No
                    ' both restore, passing True or False, and Cancel exits.
                    If Trim(ReStoreCompMulti) <> "" Then
                        Dim rsrv As New RemoteClass.RemoteServer
                        Dim compName As String = ""
                        ' ConnectionStatus is cleared first so that leftover text from earlier
                        ' calls is not read as an error from these calls.
                        AppSettings.ConnectionStatus = ""
                        If rsrv.CheckIfCompExist(IO.File.ReadAllBytes(ReStoreCompMulti), compName, AppSettings.ConnectionStatus) Then
                            Dim answer As MsgBoxResult = MsgBox(compName + "", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "")
                            If answer = MsgBoxResult.Yes Then
                                ' A restore counts as done only when RestoreComp returns True,
                                ' compName is non-empty and ConnectionStatus stays empty.
                                If rsrv.RestoreComp(IO.File.ReadAllBytes(ReStoreCompMulti), compName, AppSettings.ConnectionStatus, True) And compName <> "" And AppSettings.ConnectionStatus = "" Then
                                    Dim done As MsgBoxResult = MsgBox(compName + "", MsgBoxStyle.Information, "")
                                    Dim sw As New StreamWriter(Application.StartupPath + "", False)
                                    sw.WriteLine(compName)
                                    jt.close_StreamWriter(sw)
                                    Call closestreamwriter(sw)
                                End If
                            ElseIf answer = MsgBoxResult.No Then
                                If rsrv.RestoreComp(IO.File.ReadAllBytes(ReStoreCompMulti), compName, AppSettings.ConnectionStatus, False) And compName <> "" And AppSettings.ConnectionStatus = "" Then
                                    Dim done As MsgBoxResult = MsgBox(compName + "", MsgBoxStyle.Information, "")
                                    Dim sw As New StreamWriter(Application.StartupPath + "", False)
                                    sw.WriteLine(compName)
                                    jt.close_StreamWriter(sw)
                                    Call closestreamwriter(sw)
                                End If
                            Else
                                Application.Exit()
                            End If
                        ElseIf AppSettings.ConnectionStatus <> "" Then
                            Dim statusResult As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                    Timer1.Enabled = True
                    If AppSettings.IsCompact = True Then
                        ' The compact flag is cleared before the date update, so this step runs
                        ' once per flag setting.
                        AppSettings.IsCompact = False
                        If fs.Exists(Application.StartupPath + "\202105.tvv") = True Then

                            updateEncFYDate(Application.StartupPath + "\202105.tvv", Application.StartupPath + "\20210430.bsx", False)
                        End If

                    End If

                    RunStartupSequence()

                End If
            End If

        End If

        CloseDuplicateProcesses()

    End Sub

    ''' <summary>
    ''' Returns True only when snxbrlstup.exe passes the size check and Process.Start does not
    ''' throw. The one-second sleep gives the started process time to come up before registration
    ''' begins.
    ''' </summary>
    Private Function TryLaunchProcess() As Boolean
        ShowError("START-22")
        TryLaunchProcess = False
        If IsFileNonEmpty() Then
            Try
                Dim oshortcut As Process = Process.Start(Application.StartupPath + "\snxbrlstup.exe")
                ShowError("Serv21-")
                Threading.Thread.Sleep(1000)

                TryLaunchProcess = True

            Catch ex As Exception
                ShowError("ERR-22")
            End Try
        End If
        ShowError("END-22" + CStr(TryLaunchProcess) + vbCrLf)
    End Function

    Private Function IsFileNonEmpty() As Boolean
        Try

            ' The file is read as text, and it must have more than 600 characters. A missing or
            ' unreadable file gives False.
            If fs.ReadAllText(Application.StartupPath + "\snxbrlstup.exe").Length > 600 Then
                IsFileNonEmpty = True
            Else
                IsFileNonEmpty = False
            End If

        Catch ex As Exception
            IsFileNonEmpty = False
        End Try
    End Function

    ''' <summary>
    ''' Listens for UDP datagrams on port 2020 on every local address and collects each distinct
    ''' ASCII message. Any socket error, such as the port being in use, returns whatever was
    ''' collected so far, which may be nothing.
    ''' </summary>
    Public Function ReciveMessage() As ArrayList
        Dim stp As New ArrayList
        Dim cc As Int32 = 0
        Try

            Dim r_Socket As Socket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
            Dim localipendpt As New IPEndPoint(IPAddress.Any, 2020)
            r_Socket.Bind(localipendpt)

            Dim serverEndPt As EndPoint = localipendpt
            ' The upper bound 1024 gives a 1025-byte buffer, and longer datagrams cause
            ' ReceiveFrom to throw.
            Dim data_buffer(1024) As Byte
            Do

                If r_Socket.Available > 0 Then
                    ' ReceiveFrom replaces serverEndPt with the sender's address, which is not
                    ' used afterwards.
                    Dim data_from_endpt As Integer = r_Socket.ReceiveFrom(data_buffer, serverEndPt)
                    Dim msg As String = Encoding.ASCII.GetString(data_buffer, 0, data_from_endpt)
                    If msg.Length > 0 Then
                        If Not stp.Contains(msg) Then
                            Dim pos As Integer = stp.Add(msg)
                        Else
                            ' A repeated message sets cc to 3, and the increment below makes it 4,
                            ' which ends the loop at once.
                            cc = 3
                        End If


                    End If
                Else
                    Threading.Thread.Sleep(50)
                End If
                ' Every pass adds one, whether or not a message arrived, so there are at most four
                ' passes. With nothing received that takes about 200 ms (4 × 50 ms), and at most
                ' four messages can be collected.
                cc += 1
            Loop While cc <= 3

            r_Socket.Close()
            r_Socket = Nothing
        Catch ex As Exception
        End Try
        Return stp
    End Function

    ''' <summary>
    ''' Repeats the setup dialog, seeded with the broadcast list, until setting.xbrl exists and its
    ''' server answers a ping, which returns True. If the file is still missing after the dialog, or
    ''' an exception occurs, the result is False.
    ''' </summary>
    Private Function ShowDatabaseSetup() As Boolean
        ShowError("START-21")

        ShowDatabaseSetup = False
        Try

            Dim recMsg As ArrayList

            Do
                recMsg = ReciveMessage()
                Dim dbset As New frm_Database_Setup
                dbset.sendOption(recMsg)
                Dim res As DialogResult = dbset.ShowDialog

                If ConfigFileExists() = True Then
                    XBRL.ServerName = ReadServerName()

                    If PingServerSystem() = False Then
                        Dim x As DialogResult = MessageBox.Show("Unable Connect Device '" + XBRL.ServerName + "' With Your System..Please Set Proper Network Configurations Or Set Same As XBRL SYSTEM", "SERVER UN-REACHABLE", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                        ' Choosing No calls Application.Exit but still returns True, so callers do
                        ' not show their database-not-found message.
                        If x <> Windows.Forms.DialogResult.Yes Then
                            Application.Exit()
                            ShowDatabaseSetup = True
                            Exit Do
                        End If
                    Else
                        ShowDatabaseSetup = True
                        Exit Do
                    End If
                Else
                    Exit Do
                End If

            Loop
        Catch ex As Exception
            ShowError("Serr2")
        End Try
        ShowError("END-21")
    End Function

    ''' <summary>
    ''' Writes ss.xbrl only when it is absent, and returns True only when it wrote the file; an
    ''' existing file gives False. For example, ads = 5 builds "servv5\w\\ex", since VB strings keep
    ''' backslashes literally.
    ''' </summary>
    Private Function WriteConfigFile(ByVal ads As Integer) As Boolean
        WriteConfigFile = False
        Try

            If fs.Exists(Application.StartupPath + "\ss.xbrl") = False Then

                Dim sw As System.IO.StreamWriter = cy.createtextfile(Application.StartupPath + "\ss.xbrl")
                Dim ss As String = "serv"
                ss = ss + "v" + CStr(ads) + "\w\\"
                ss = ss + "ex"
                cy.writelinetofile(sw, ss)
                Call closestreamwriter(sw)
                WriteConfigFile = True
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Overwrites setting.xbrl with one line made of fixed characters around "snxbrlstup" and msg.
    ''' This is the same file that ConfigFileExists checks and ReadServerName reads.
    ''' </summary>
    Private Function WriteReportFile(ByVal msg As String) As Boolean
        WriteReportFile = False


        Try

            Dim snxbrlSTX As New StringBuilder

            snxbrlSTX.Append(ChrW(147) + "snxbrlstup")
            snxbrlSTX.Append(Chr(92) + msg + ChrW(148))
            snxbrlSTX.Append(ChrW(149))
            Dim swriter As System.IO.StreamWriter = cy.createtextfile(Application.StartupPath + "\setting.xbrl")
            cy.writelinetofile(swriter, snxbrlSTX.ToString())
            Call closestreamwriter(swriter)
            jt.close_StreamWriter(swriter)
            WriteReportFile = True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Reads the year and company limits from the remote server and returns True only if both calls
    ''' succeed.
    ''' </summary>
    Private Function LoadServerLimits() As Boolean

        ShowError("START-20")
        LoadServerLimits = False
        Dim ady As String = "Error While Verifing No of Allowed Years For Import"
        Dim rr As DialogResult
        Do
            Try
                Dim rsrv As New RemoteClass.RemoteServer
                XBRL.MaxYearAllowed = rsrv.getMaxYearAllowed()
                XBRL.MaxCompaniesAllowed = rsrv.getMaxCompaniesAllowed()
                rr = DialogResult.OK
                LoadServerLimits = True
            Catch ex As Exception

                Dim res As DialogResult = MessageBox.Show(ex.Message)
                ' Retry on the first prompt loops again. Cancel leads to a second prompt, where
                ' Cancel ends the loop with False and Retry calls Application.Exit. In that case
                ' rr stays Retry, so the loop tries once more.
                rr = MessageBox.Show(ady, MSG_END_SESSION, MessageBoxButtons.RetryCancel, MessageBoxIcon.Error)
                If rr = DialogResult.Cancel Then
                    rr = MessageBox.Show("Error While Connecting XBRL Server Via Internet", MSG_END_SESSION, MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation)
                    If rr = Windows.Forms.DialogResult.Cancel Then
                        rr = DialogResult.OK
                    Else
                        Application.Exit()
                    End If
                End If
            End Try
        Loop While rr = DialogResult.Retry
        ShowError("END-20" + CStr(LoadServerLimits) + vbCrLf)
    End Function

    ''' <summary>
    ''' Builds the client URL from a fixed prefix, the server name, ")" and the count from
    ''' ReadUpdateCount, then a closing run. For example, server SRV with count 2 puts "SRV)2" after
    ''' the prefix. Which prefix and helper file are used depends on GD.xbrl.
    ''' </summary>
    Private Function RegisterRemoteServer(ByVal sn As String) As Boolean
        ShowError("START-19")

        RegisterRemoteServer = False
        Try
            Dim fileloc As String
            Dim yr As Integer = ReadUpdateCount(Application.StartupPath + "\Month-Year.TON")
            Dim nk As Integer = 0
            If fs.Exists(Application.StartupPath + "\GD.xbrl") = True Then
                If LCase(File.ReadAllText(Application.StartupPath + "\GD.xbrl")).Contains("") Then
                    nk = 1
                Else
                    nk = 0
                End If
            Else
                nk = 0
            End If
            If nk = 0 Then

                Dim sl(4) As String
                sl(0) = "A383lldF"
                sl(1) = sn
                sl(2) = ")"
                sl(3) = CStr(yr)

                sl(4) = "*****************"

                fileloc = String.Concat(sl)
                jt.manage_form_layout_properities(fs.Combine(GetBSXBRLPath(), "Helper_setting.xbrl"), True)
                ShowError("PASS-nk=0")
            Else
                Dim sl(4) As String
                sl(0) = "_8dllee"
                sl(1) = sn
                sl(2) = ")"
                sl(3) = CStr(yr)
                sl(4) = "*****************"

                fileloc = String.Concat(sl)
                jt.manage_form_layout_properities(fs.Combine(GetBSXBRLPath(), "Helper_startup.xbrl"), True)
                ShowError("PASS-nk-1")
            End If

            ' The type is registered only once per process, so later calls keep the first URL even
            ' if the server name has changed. Such a call still returns True.
            If RemotingConfiguration.IsWellKnownClientType(GetType(RemoteClass.RemoteServer)) Is Nothing Then
                RemotingConfiguration.RegisterWellKnownClientType(GetType(RemoteClass.RemoteServer), fileloc)
            End If

            ShowError("PASS-removeread")
            RegisterRemoteServer = True
        Catch ex As Exception
            ShowError("ERR-19" + ex.Message)
        End Try
        ShowError("END-19-" & CStr(RegisterRemoteServer))
    End Function

    ''' <summary>
    ''' Returns 0 when sn.dbx is missing or any step throws. A decrypted value of 0 or below becomes
    ''' 1, and a value outside the Integer range makes CInt throw, which leaves 0.
    ''' </summary>
    Private Function ReadUpdateCount(ByVal basePath As String) As Integer

        ReadUpdateCount = 0
        Dim ady As String = basePath + "/windir/sytem32/sn.dbx"

        Try
            If fs.Exists(ady) Then

                Dim xnd As XmlDocument = se.createXMLDoc
                se.readx(xnd, ady)

                ReadUpdateCount = CInt(CLng(break.deCRYPTHw(xnd.SelectSingleNode("ydy").InnerText)))
                If ReadUpdateCount <= 0 Then ReadUpdateCount = 1
            End If
        Catch ex As Exception
        End Try


    End Function

    ''' <summary>
    ''' Reads node xn53 of setting.xbrl, converts and trims it, and returns it. Any failure, such as
    ''' a missing file or node, gives an empty name.
    ''' </summary>
    Private Function ReadServerName() As String
        ShowError("START-15")
        ReadServerName = ""
        Try
            Dim xml_doc As XmlDocument = se.createXMLDoc()
            se.readx(xml_doc, Application.StartupPath + "\setting.xbrl")
            ReadServerName = Trim(ju.DString(Byte_Changer.retNonUniCode(xnh.readxml(xml_doc, "xn53"))))
        Catch ex As Exception
            ReadServerName = ""
            ShowError("ERR-15")
        End Try
        ShowError("END-15-" + ReadServerName + vbCrLf)
    End Function

    ''' <summary>
    ''' Checks only that setting.xbrl exists in the startup folder, not whether its contents are
    ''' valid.
    ''' </summary>
    Private Function ConfigFileExists() As Boolean
        ShowError("START-14")
        ConfigFileExists = False
        Try
            If fs.Exists(Application.StartupPath + "\setting.xbrl") = True Then
                ConfigFileExists = True
            Else
                ConfigFileExists = False
            End If
        Catch ex As Exception
            ShowError("ERR-14")
        End Try
        ShowError("END-14-" + CStr(ConfigFileExists) + vbCrLf)
    End Function

    ''' <summary>
    ''' Sends a single ping with the default settings. A failed reply or any exception, for example
    ''' from an empty or unresolvable name, gives False, and Using disposes the Ping.
    ''' </summary>
    Public Function PingServerSystem() As Boolean
        Using objPing As Ping = New Ping
            Try
                If objPing.Send(XBRL.ServerName).Status = IPStatus.Success Then
                    PingServerSystem = True
                Else
                    PingServerSystem = False
                End If

            Catch ex As Exception
                PingServerSystem = False
            End Try
        End Using

    End Function

End Class
