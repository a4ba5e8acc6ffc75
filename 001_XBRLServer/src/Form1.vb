Imports System.IO
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Lifetime
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Remoting.Channels.Http
Imports System.Runtime.InteropServices
Imports RemoteClass
Imports System.Security.Cryptography
Imports System.Text
Imports System.Net

''' <summary>
''' Acts as the startup and tray window of a server process: Form1_Load runs a fixed sequence that
''' loads revision numbers, installs a Windows service, writes default settings files, checks
''' product type and registration, and may hand off to the updater and end. If startup continues, it
''' creates network shares, exposes RemoteServer through a .NET Remoting channel, loads the client
''' list, moves shipped database files into Database and enables the update timer. The update cycle
''' chains tmr_update, bkw_update (download and compare) and bkw_RunUpdate (run the updater),
''' re-arming the timer for 30 minutes after each pass. Timer1, Timer3 and Timer2 slide the window
''' up, hold it, then slide it down and hide it. Shared fields tie the steps together: DecCode must
''' be set before the client list is decrypted, and channelport is set by RegisterChannels and read
''' again when the form closes.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' X and Y hold the screen working-area width and height, captured in Form1_Load; the slide
    ''' timers use them as the right edge and the bottom edge that the window moves against.
    ''' </summary>
    Dim X As Integer = 0
    Dim Y As Integer = 0
    Dim TH_Block As New Threading.Thread(AddressOf DownloadBlockCD)
    Dim sb As New Text.StringBuilder
    Private sd As String = ""
    Dim port As Integer = 3306
    Dim reg As Double
    ''' <summary>
    ''' Stays 0 until RegisterChannels reads the port from PortSetting.xml; Form1_FormClosing and
    ''' the tray tooltip both depend on it having been set.
    ''' </summary>
    Dim channelport As Integer = 0
    ''' <summary>
    ''' Keeps the last eight characters of the registration id as DecCode, or the whole id if it is
    ''' shorter; FillClientList decrypts BackUP.enc with it and Form1_Load copies it to XBRL.Ky, so
    ''' this must run before both.
    ''' </summary>
    Private Sub GenrateDecryptCode()
        DecCode = GetRegistrationId()
        DecCode = Microsoft.VisualBasic.Right(DecCode, 8)
    End Sub
    ''' <summary>
    ''' Web service proxy, created anew on each online check in ChkLastReg.
    ''' </summary>
    Private CHK_LastRegistration As com.lansavia.www.Service1
    Dim TH_CheckLastRegistration As Threading.Thread

    ''' <summary>
    ''' Writes Settings\Config.xml with a single ServerName element holding the trimmed machine
    ''' name, which ReadServerName reads back; any error, such as a missing Settings folder, is
    ''' swallowed and leaves no file.
    ''' </summary>
    Private Function createConfigxml()
        Dim strConfig As New System.Text.StringBuilder
        Dim objwriter As StreamWriter
        Try
            strConfig.Append("<XBRLConfig>" & vbCrLf)
            strConfig.Append("<ServerName>" & System.Environment.MachineName.Trim & "</ServerName>" & vbCrLf)
            strConfig.Append("</XBRLConfig>" & vbCrLf)
            objwriter = New StreamWriter(Application.StartupPath & "\Settings\Config.xml")
            objwriter.Write(strConfig.ToString)
            objwriter.Close()
        Catch

        End Try

    End Function
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim channels As IChannel() = ChannelServices.RegisteredChannels()
            Dim channel As IChannelReceiver
            For ChK As Integer = channels.Length - 1 To 0 Step -1

                channel = TryCast(channels(ChK), IChannelReceiver)
                If channel Is Nothing Then Continue For
                ' With an empty object URI the returned URLs are the channel's base addresses, so
                ' the port sits right before the final slash that the EndsWith test expects.
                Dim urls As String() = channel.GetUrlsForUri("")
                For Chj As Integer = 0 To urls.Length - 1
                    If urls(Chj).EndsWith(":" & channelport & "/") Then
                        ChannelServices.UnregisterChannel(channel)
                    End If


                Next Chj


            Next ChK
        Catch

        End Try
    End Sub

    Private Sub Form1_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed

    End Sub

    Private Sub Form1_ImeModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ImeModeChanged

    End Sub

    Private Sub Form1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub
    ''' <summary>
    ''' Reads Settings\WINa86pz.dll as an XML document and maps the trimmed text of its first
    ''' UConfig element to a product type; only the two fixed marker strings set XBRL.Type and
    ''' return True. Other text leaves XBRL.Type as it was and returns False, as does a missing
    ''' file.
    ''' </summary>
    Private Function getSoftwareType() As Boolean
        WriteLog("Check getSoftwareType started...")
        Dim RetVal As Boolean = False
        Dim mystringret As String = ""
        Try
            If (File.Exists(Application.StartupPath & "\Settings\WINa86pz.dll")) Then
                Dim DOCVerify = New Xml.XmlDocument
                DOCVerify.Load(Application.StartupPath & "\Settings\WINa86pz.dll")
                ' Index 0 throws when no UConfig element exists; the Catch below logs it and the
                ' result stays False.
                mystringret = DOCVerify.GetElementsByTagName("UConfig")(0).InnerText.Trim
                If (mystringret = "bheubdl59jgfd") Then
                    XBRL.Type = XBRL.XBRLType.Multiuser
                    RetVal = True
                ElseIf (mystringret = "qfzqj76me23bp") Then
                    XBRL.Type = XBRL.XBRLType.MultiuserNew
                    RetVal = True

                End If
            Else
                RetVal = False
            End If
        Catch ex As Exception
            WriteLog("Error in getSoftwareType...")
        End Try
        ' CInt writes the numeric value of the enum into the log, not its name.
        WriteLog("getSoftwareType completed ...Return:  " & RetVal & " User type: " & CInt(XBRL.Type) & " ")
        Return RetVal
    End Function
    ''' <summary>
    ''' Returns True when the staged copy in WXBRLTemp is newer than the installed
    ''' Config\liveupdate.xml. A missing file, a missing element or non-integer text all give False,
    ''' so Form1_Load hands off to the updater only when both files are readable and the staged one
    ''' is strictly newer.
    ''' </summary>
    Private Function comparelocalXML() As Boolean
        Try
            Dim localXml As String = Application.StartupPath & "\Config\liveupdate.xml"
            Dim webXML As String = Application.StartupPath & "\WXBRLTemp\liveupdate.xml"
            Dim xmlWeb As New Xml.XmlDocument
            Dim xmlLocal As New Xml.XmlDocument
            ' With no resolver, the staged file cannot pull in external DTDs or entities while it
            ' is loaded.
            xmlWeb.XmlResolver = Nothing
            Try
                xmlWeb.Load(webXML)
            Catch ex As Exception
                Return False
            End Try
            Try
                xmlLocal.Load(localXml)
            Catch ex As Exception
                Return False
            End Try
            Dim MaxRevWeb As Integer = Integer.Parse(xmlWeb.GetElementsByTagName("maxrevisionno")(0).InnerText)
            Dim MinRevWeb As Integer = Integer.Parse(xmlWeb.GetElementsByTagName("minrevisionno")(0).InnerText)
            Dim MaxRevLocal As Integer = Integer.Parse(xmlLocal.GetElementsByTagName("maxrevisionno")(0).InnerText)
            Dim MinRevLocal As Integer = Integer.Parse(xmlLocal.GetElementsByTagName("minrevisionno")(0).InnerText)
            ' Compares major then minor revision: local 5.3 against staged 5.4 gives True, local
            ' 6.0 against staged 5.9 gives False, and equal revisions give False.
            If (MaxRevLocal < MaxRevWeb) Or ((MaxRevLocal = MaxRevWeb) And (MinRevLocal < MinRevWeb)) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds an en-US culture with en-GB date formatting, so dates are day/month/year, and en-US
    ''' number formatting with a dot as decimal separator. It is set as both formatting and UI
    ''' culture, but only on the thread that calls it.
    ''' </summary>
    Private Sub setLocale()
        Try
            Dim ciJP As New System.Globalization.CultureInfo("en-US")
            ciJP.DateTimeFormat = New System.Globalization.CultureInfo("en-GB").DateTimeFormat
            ciJP.NumberFormat = New System.Globalization.CultureInfo("en-US").NumberFormat
            Threading.Thread.CurrentThread.CurrentCulture = ciJP
            Threading.Thread.CurrentThread.CurrentUICulture = ciJP
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills Global_MaxVer, Global_MinVer and Global_DatabaseVer_new from Config\liveupdate.xml. On
    ''' any failure it writes the default file instead, and the globals are not read again in this
    ''' call. It then copies the file to ConfigTemp, the baseline that compareXML later checks
    ''' downloads against.
    ''' </summary>
    Sub LoadAssemblyInfo()
        Try
            Dim xmldoc As New Xml.XmlDocument
            Dim CurPath As String = Application.StartupPath
            xmldoc.Load(CurPath & "\Config\liveupdate.xml")
            Global_MaxVer = Convert.ToInt32(xmldoc.GetElementsByTagName("maxrevisionno").Item(0).InnerText)
            Global_MinVer = Convert.ToInt32(xmldoc.GetElementsByTagName("minrevisionno").Item(0).InnerText)
            Global_DatabaseVer_new = Convert.ToDouble(xmldoc.GetElementsByTagName("dbversion").Item(0).InnerText)

        Catch ex As Exception
            CreateLiveUpdateXml()

        End Try
        Try
            If System.IO.File.Exists(Application.StartupPath & "\Config\liveupdate.xml") Then
                ' The copy overwrites any existing file; a missing ConfigTemp folder throws, and
                ' the error is ignored.
                IO.File.Copy(Application.StartupPath & "\Config\liveupdate.xml", Application.StartupPath & "\ConfigTemp\liveupdate.xml", True)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Writes the fallback liveupdate.xml with revision 1.0 and database version 1.0, replacing any
    ''' existing file. A missing Config folder makes the write fail silently.
    ''' </summary>
    Sub CreateLiveUpdateXml()
        Dim sb As New Text.StringBuilder
        Try
            sb.Append("<Setting>" & vbCrLf)
            sb.Append("<appversion>" & vbCrLf)
            sb.Append("<maxrevisionno>1</maxrevisionno>" & vbCrLf)
            sb.Append("<minrevisionno>0</minrevisionno>" & vbCrLf)
            sb.Append("</appversion>" & vbCrLf)
            sb.Append("<databaseversion>" & vbCrLf)
            sb.Append("<dbversion>1.0</dbversion>" & vbCrLf)
            sb.Append("</databaseversion>" & vbCrLf)
            sb.Append("</Setting>")
            Dim wr As New StreamWriter(Application.StartupPath & "\Config\liveupdate.xml")
            wr.Write(sb.ToString)
            wr.Close()
            wr.Dispose()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim Args() As String
            Try
                ' Args(0) is the program path; Args(1), if present, is checked at the end of this
                ' method.
                Args = Environment.GetCommandLineArgs
            Catch ex As Exception

            End Try

            Dim bRunFlag As Boolean = True
            ' Takes the drive letter of the Program Files folder, giving for example
            ' "C:\XBRLPATH". InstallTaxSrv, AddPathInXML and CreateXMLFile keep Path.xml there, so
            ' the folder is created before those run.
            Dim TestingPath As String = Microsoft.VisualBasic.Left(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), 1) & ":\XBRLPATH"
            If Directory.Exists(TestingPath) = False Then
                Directory.CreateDirectory(TestingPath)
            End If
            ' Runs first so that the revision globals used in the tray text, and the ConfigTemp
            ' baseline used by the update check, exist.
            LoadAssemblyInfo()

            ' Removes any existing ServerStartLog.txt; if the file is locked it stays and startup
            ' continues.
            If System.IO.File.Exists(Application.StartupPath & "\ServerStartLog.txt") = True Then
                Try
                    System.IO.File.Delete(Application.StartupPath & "\ServerStartLog.txt")
                Catch ex As Exception

                End Try
            End If

            ' DecCode must be ready before FillClientList and before XBRL.Ky is assigned further
            ' down.
            GenrateDecryptCode()

            WriteLog("Install Server Service start")
            InstallTaxSrv()
            WriteLog("Install Server Service done")

            WriteLog("Creating Port Setting File.")
            ' Must run before RegisterChannels, which reads the port from the file this creates.
            CheckPortSettingFile()
            WriteLog("Port Setting File Created.")

            WriteLog("Checking Multiuser Settings.")
            Call CheckXBRLType()
            WriteLog("Multiuser Settings Checked.")

            ' End stops the process at once, without raising FormClosing; at this point no channel
            ' has been registered yet. Startup continues only when RunFlag is True or the type is
            ' anything other than None or Multiuser.
            If (XBRL.Type = XBRL.XBRLType.None Or XBRL.Type = XBRL.XBRLType.Multiuser) And RunFlag = False Then
                WriteLog("Multiuser is not installed")
                End
            End If


            WriteLog("Deleting Shortcut.")
            Call DeleteShortCut()
            WriteLog("Shortcut Deleted and Created.")

            ' Creates config.xml only when it is absent, so an existing ServerName value is kept.
            If System.IO.File.Exists(Application.StartupPath & "\Settings\config.xml") = False Then
                WriteLog("Creating Config.xml")
                createConfigxml()
                WriteLog("Config.xml Created.")
            End If

            'Keep this Routine the First otherwise functionality may not work properly.
            Dim strSettingFilePath As String = ""
            strSettingFilePath = Application.StartupPath & "\Settings"
            '---------------------------------------
            WriteLog("Checking Registration Info.")
            ' When the activation key fails the check, the registration dialog runs modally. If
            ' RunFlag is True afterwards and WINa86pm.dll sits in the startup folder, it is copied
            ' over Settings\WINa86pz.dll, the file getSoftwareType reads, and the type becomes
            ' MultiuserNew.
            If CheckSettingsMU2011(GetActKey2011) = False Then
                glb_frm_Registration.ShowDialog()
                If RunFlag = True Then
                    If System.IO.File.Exists(Application.StartupPath & "\WINa86pm.dll") Then
                        System.IO.File.Copy(Application.StartupPath & "\WINa86pm.dll", Application.StartupPath & "\Settings\WINa86pz.dll", True)
                        XBRL.Type = XBRL.XBRLType.MultiuserNew
                    End If
                End If

            Else
                ' For a registered install, a local RemoteServer instance supplies the activated
                ' year and the user count.
                Dim r As New RemoteServer
                Dim MaxYear As Double = 0
                Dim NoOfUsers As Integer
                r.GetActivatedYear(XBRL.CDKeyFull, XBRL.RegistrationID, MaxYear, NoOfUsers)
                XBRL.MaxYearAllowed_New = MaxYear
                ' Keeps the previous limit when the returned count is zero or negative: a result
                ' of 0 with glb_NoofUser at 5 leaves 5 in both XBRL.MaxUsersAllowed and
                ' glb_NoofUser.
                If NoOfUsers <= 0 Then
                    NoOfUsers = glb_NoofUser
                End If
                XBRL.MaxUsersAllowed = NoOfUsers
                glb_NoofUser = NoOfUsers
            End If
            '---------------------------------------
            setLocale()
            ' A newer staged update starts the updater with "serverunpack" and then ends this
            ' process, even when the start failed and only the message box was shown. This happens
            ' before any channel or share is set up.
            If comparelocalXML() = True Then


                Dim updateProcess As New Diagnostics.Process
                Try
                    updateProcess = New Diagnostics.Process
                    updateProcess.StartInfo.FileName = Application.StartupPath & "\XLU.exe"
                    updateProcess.StartInfo.Arguments = "serverunpack"
                    updateProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    updateProcess.Start()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
                End
            End If

            WriteLog("Registration Info Checked.")

            WriteLog("Creating Shared Folders.")
            ' Probes the shares through their UNC paths on this machine; if either share is
            ' missing, Share_Folder creates the local folders, the permissions and the shares.
            If (Not System.IO.Directory.Exists("\\" & System.Environment.MachineName & "\Liveupdate")) Or (Not System.IO.Directory.Exists("\\" & System.Environment.MachineName & "\Liveupdate\XBRL")) Then
                Try
                    Share_Folder()
                Catch ex As Exception

                End Try
            Else
                If Not System.IO.Directory.Exists("\\" & System.Environment.MachineName & "\Liveupdate\XBRL") Then
                    System.IO.Directory.CreateDirectory("\\" & System.Environment.MachineName & "\Liveupdate\XBRL")
                End If
            End If
            WriteLog("Shared Folders Created.")
            ' Because the channel is registered only here, the remoting endpoint exists only when
            ' every earlier check has let startup continue.
            RegisterChannels(strSettingFilePath)

            ' Registrations for 2011 or later hide the older labels and picture and switch to the
            ' other background image.
            If (glb_Reg2011 = True Or XBRL.MaxYearAllowed >= 2011) Then
                Label3.Visible = False
                Label4.Visible = False
                Label6.Visible = False
                PictureBox1.Visible = False
                Me.BackgroundImage = My.Resources.web_xbrl_server
            End If
            ' Places the window at the right edge and below the bottom of the working area (Y +
            ' Height). Timer1 then raises it 8 pixels per tick until its top reaches Y - Height.
            ' For example, with a height of 200 on a 1040-pixel area it starts at 1240 and stops
            ' at 840 after 50 ticks.
            X = Screen.GetWorkingArea(Me).Width
            Y = Screen.GetWorkingArea(Me).Height
            Me.Location = New Point(X - Me.Width, Y + Me.Height)
            Dim strHostname As String = System.Net.Dns.GetHostName
            XBRL.Ky = DecCode
            ' Logs only as many asterisks as the key has characters, so the key itself never
            ' reaches the log.
            WriteLog("No. : " & New String("*"c, XBRL.Ky.ToString.Length))
            ' Produces a tooltip such as "Running - \\HOST:8090 - XBRL Server5.3", which uses the
            ' port that RegisterChannels has just set.
            NotifyIcon1.Text = "Running - \\" & strHostname & ":" & channelport.ToString & " - XBRL Server" & Global_MaxVer.ToString & "." & Global_MinVer.ToString
            FillClientList()

            WriteLog("Moving Files...")
            ' Runs before MoveFiles so that the template files made here are moved into Database
            ' in the same start.
            Call MakeShippedTemplates()
            Call MoveFiles()
            WriteLog("Moving Files Finished...")
            Label1.Visible = False

            startRelay()

            WriteLog("Live Update Timer Start")
            ' The first tick uses the timer's existing Interval; every later cycle is re-armed at
            ' 30 minutes by the completion handlers.
            tmr_update.Enabled = True

            ' bsxbrl.exe is started only when the first command-line argument, trimmed, is exactly
            ' "abc".
            If Args IsNot Nothing AndAlso Args.Length > 1 AndAlso NullCheckString(Args(1)).Trim = "abc" Then
                Dim Start As Process = Process.Start("bsxbrl.exe")
            End If

        Catch ex As Exception
            ' Any exception skips all remaining startup steps; it is only logged, and the form
            ' keeps running.
            WriteLog("1:" & ex.Message.ToString)
        End Try
    End Sub

    Private Sub RegisterChannels(ByVal strSettingFilePath As String)
        WriteLog("Registring Channels.")
        Dim flgChnnl As Boolean = True
        Try
            Dim uri As String = "RmtClss"
            channelport = getChannelport(strSettingFilePath)


            Dim ChnType As Integer = 0

            If File.Exists(Application.StartupPath & "\Settings\Channel.xml") Then
                Dim ReadChannelType As String = File.ReadAllText(Application.StartupPath & "\Settings\Channel.xml")
                ' Plain text search, not XML parsing: "<type>TCP</type>" or any other element
                ' whose whole text is tcp selects TCP.
                If ReadChannelType.ToLower().Contains(">tcp<") Then
                    ChnType = 1
                Else
                    ChnType = 0
                End If
            Else
                ChnType = 0
            End If
            If ChnType = 0 Then

                ' bindTo from the application settings limits which local address listens; the two
                ' Nothing arguments keep the default sink providers, and False registers without
                ' channel security.
                ChannelServices.RegisterChannel(New HttpChannel(New Hashtable From {{"port", channelport}, {"bindTo", My.Settings.RemotingBindTo}}, Nothing, Nothing), False)
                WriteLog("HttpChannel Registration Successfull " & channelport)
                ' With custom errors off, remote callers receive full exception details instead of
                ' a generic message.
                RemotingConfiguration.CustomErrorsMode = CustomErrorsModes.Off
                RemotingConfiguration.RegisterWellKnownServiceType(GetType(RemoteClass.RemoteServer), uri, WellKnownObjectMode.Singleton)
            Else

                ChannelServices.RegisterChannel(New TcpChannel(New Hashtable From {{"port", channelport}, {"bindTo", My.Settings.RemotingBindTo}}, Nothing, Nothing), False)
                WriteLog("TcpChannel Registration Successfull " & channelport)
                RemotingConfiguration.CustomErrorsMode = CustomErrorsModes.Off
                RemotingConfiguration.RegisterWellKnownServiceType(GetType(RemoteClass.RemoteServer), uri, WellKnownObjectMode.Singleton)
            End If

        Catch ex As Exception
            flgChnnl = False
            WriteLog("Chennel Reistration Error is : " & ex.Message)
        End Try
        If flgChnnl = True Then
            WriteLog("Channels Registered.")
        End If
    End Sub
    ''' <summary>
    ''' Makes from the schema SQL the template files the installer shipped beside the program (db, db(2012) to
    ''' db(2026), default …) where Database\ has no copy yet, so that MoveFiles puts them into Database\.
    ''' </summary>
    Sub MakeShippedTemplates()
        ' Creating a folder that already exists does nothing, so this is harmless on later starts.
        Try
            Directory.CreateDirectory(Application.StartupPath & "\Database")
            Dim yr As Integer
            For yr = 2011 To 2026
                ' 2011 maps to the bare names "db" and Template.mdb; any other year adds "(year)".
                ' For example, 2014 checks Database\Template(2014).mdb and, if it is missing,
                ' builds "db(2014)" beside the program.
                Dim name As String = IIf(yr = 2011, "", "(" & yr & ")")
                If Not File.Exists(Application.StartupPath & "\Database\Template" & name & ".mdb") Then MakeDatabase("Template.sql", Application.StartupPath & "\db" & name)
            Next
            ' These suffixes must match the source names that MoveFiles looks for. Letter case
            ' differs for "indas" and "newci", but Windows paths ignore case, so the existence
            ' check still finds Default(2017)Indas.mdb.
            For Each name As String In New String() {"", "(2015)", "(2016)", "(2015)New", "(2016)New", "(2017)", "(2017)indas", "(2017)newci"}
                If Not File.Exists(Application.StartupPath & "\Database\Default" & name & ".mdb") Then MakeDatabase("Default.sql", Application.StartupPath & "\default" & name)
            Next
        Catch ex As Exception
            ' One failure stops every remaining template in both loops; it is logged.
            WriteLog("MakeShippedTemplates : " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Each move is a copy with overwrite followed by a delete, usually in its own Try, so one
    ''' locked file does not stop the rest. If the copy succeeds but the delete fails, the source is
    ''' copied again on the next start. The 2024 to 2026 templates share one Try, so a failure on
    ''' 2024 skips 2025 and 2026.
    ''' </summary>
    Sub MoveFiles()
        Try
            ' Copy throws when the Tools folder is missing, and Viewer.exe then stays in the
            ' startup folder.
            If File.Exists(Application.StartupPath & "\Viewer.exe") Then
                File.Copy(Application.StartupPath & "\Viewer.exe", Application.StartupPath & "\Tools\Viewer.exe", True)
                File.Delete(Application.StartupPath & "\Viewer.exe")
            End If
        Catch
        End Try

        Try
            If File.Exists(Application.StartupPath & "\proxySetting.xml") Then
                File.Copy(Application.StartupPath & "\proxySetting.xml", Application.StartupPath & "\Settings\proxySetting.xml", True)
                File.Delete(Application.StartupPath & "\proxySetting.xml")
            End If

        Catch
        End Try

        Try
            If File.Exists(Application.StartupPath & "\db") Then
                File.Copy(Application.StartupPath & "\db", Application.StartupPath & "\Database\Template.mdb", True)
                File.Delete(Application.StartupPath & "\db")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\db(2012)") Then
                File.Copy(Application.StartupPath & "\db(2012)", Application.StartupPath & "\Database\Template(2012).mdb", True)
                File.Delete(Application.StartupPath & "\db(2012)")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\db(2013)") Then
                File.Copy(Application.StartupPath & "\db(2013)", Application.StartupPath & "\Database\Template(2013).mdb", True)
                File.Delete(Application.StartupPath & "\db(2013)")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\MCAT") Then
                File.Copy(Application.StartupPath & "\MCAT", Application.StartupPath & "\Database\MCATamplate.mdb", True)
                File.Delete(Application.StartupPath & "\MCAT")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\default") Then
                File.Copy(Application.StartupPath & "\default", Application.StartupPath & "\Database\Default.mdb", True)
                File.Delete(Application.StartupPath & "\default")
            End If

        Catch
        End Try
        Try

            If File.Exists(Application.StartupPath & "\default(2015)") Then
                File.Copy(Application.StartupPath & "\default(2015)", Application.StartupPath & "\Database\Default(2015).mdb", True)
                File.Delete(Application.StartupPath & "\default(2015)")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\default(2016)") Then
                File.Copy(Application.StartupPath & "\default(2016)", Application.StartupPath & "\Database\Default(2016).mdb", True)
                File.Delete(Application.StartupPath & "\default(2016)")
            End If
        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\default(2015)New") Then
                File.Copy(Application.StartupPath & "\default(2015)New", Application.StartupPath & "\Database\Default(2015)New.mdb", True)
                File.Delete(Application.StartupPath & "\default(2015)New")
            End If
        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\default(2016)New") Then
                File.Copy(Application.StartupPath & "\default(2016)New", Application.StartupPath & "\Database\Default(2016)New.mdb", True)
                File.Delete(Application.StartupPath & "\default(2016)New")
            End If
        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\db(2014)") Then
                File.Copy(Application.StartupPath & "\db(2014)", Application.StartupPath & "\Database\Template(2014).mdb", True)
                File.Delete(Application.StartupPath & "\db(2014)")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\db(2015)") Then
                File.Copy(Application.StartupPath & "\db(2015)", Application.StartupPath & "\Database\Template(2015).mdb", True)
                File.Delete(Application.StartupPath & "\db(2015)")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\db(2016)") Then
                File.Copy(Application.StartupPath & "\db(2016)", Application.StartupPath & "\Database\Template(2016).mdb", True)
                File.Delete(Application.StartupPath & "\db(2016)")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\db(2017)") Then
                File.Copy(Application.StartupPath & "\db(2017)", Application.StartupPath & "\Database\Template(2017).mdb", True)
                File.Delete(Application.StartupPath & "\db(2017)")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\db(2018)") Then
                File.Copy(Application.StartupPath & "\db(2018)", Application.StartupPath & "\Database\Template(2018).mdb", True)
                File.Delete(Application.StartupPath & "\db(2018)")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\db(2019)") Then
                File.Copy(Application.StartupPath & "\db(2019)", Application.StartupPath & "\Database\Template(2019).mdb", True)
                File.Delete(Application.StartupPath & "\db(2019)")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\db(2020)") Then
                File.Copy(Application.StartupPath & "\db(2020)", Application.StartupPath & "\Database\Template(2020).mdb", True)
                File.Delete(Application.StartupPath & "\db(2020)")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\db(2021)") Then
                File.Copy(Application.StartupPath & "\db(2021)", Application.StartupPath & "\Database\Template(2021).mdb", True)
                File.Delete(Application.StartupPath & "\db(2021)")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\db(2022)") Then
                File.Copy(Application.StartupPath & "\db(2022)", Application.StartupPath & "\Database\Template(2022).mdb", True)
                File.Delete(Application.StartupPath & "\db(2022)")
            End If

        Catch
        End Try

        Try
            If File.Exists(Application.StartupPath & "\db(2023)") Then
                File.Copy(Application.StartupPath & "\db(2023)", Application.StartupPath & "\Database\Template(2023).mdb", True)
                File.Delete(Application.StartupPath & "\db(2023)")
            End If

        Catch
        End Try


        Try
            If File.Exists(Application.StartupPath & "\db(2024)") Then
                File.Copy(Application.StartupPath & "\db(2024)", Application.StartupPath & "\Database\Template(2024).mdb", True)
                File.Delete(Application.StartupPath & "\db(2024)")
            End If
            If File.Exists(Application.StartupPath & "\db(2025)") Then
                File.Copy(Application.StartupPath & "\db(2025)", Application.StartupPath & "\Database\Template(2025).mdb", True)
                File.Delete(Application.StartupPath & "\db(2025)")
            End If
            If File.Exists(Application.StartupPath & "\db(2026)") Then
                File.Copy(Application.StartupPath & "\db(2026)", Application.StartupPath & "\Database\Template(2026).mdb", True)
                File.Delete(Application.StartupPath & "\db(2026)")
            End If

        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\default(2017)") Then
                File.Copy(Application.StartupPath & "\default(2017)", Application.StartupPath & "\Database\Default(2017).mdb", True)
                File.Delete(Application.StartupPath & "\default(2017)")
            End If
        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\default(2017)indas") Then
                File.Copy(Application.StartupPath & "\default(2017)indas", Application.StartupPath & "\Database\Default(2017)Indas.mdb", True)
                File.Delete(Application.StartupPath & "\default(2017)indas")
            End If
        Catch
        End Try
        Try
            If File.Exists(Application.StartupPath & "\default(2017)newci") Then
                File.Copy(Application.StartupPath & "\default(2017)newci", Application.StartupPath & "\Database\Default(2017)NewCi.mdb", True)
                File.Delete(Application.StartupPath & "\default(2017)newci")
            End If
        Catch
        End Try
        Try

            ' These two are copied, not moved, keeping ConfigTemp in step with Config as the
            ' baseline for compareXML.
            If File.Exists(Application.StartupPath & "\Config\patchupdate.xml") Then
                File.Copy(Application.StartupPath & "\Config\patchupdate.xml", Application.StartupPath & "\ConfigTemp\patchupdate.xml", True)
            End If
        Catch

        End Try
        Try

            If File.Exists(Application.StartupPath & "\Config\liveupdate.xml") Then
                File.Copy(Application.StartupPath & "\Config\liveupdate.xml", Application.StartupPath & "\ConfigTemp\liveupdate.xml", True)
            End If
        Catch

        End Try


        ' A staged file whose name ends in 1 replaces the live name. The copy fails while the
        ' target executable is running, leaving the staged file for a later start.
        Try
            If File.Exists(Application.StartupPath & "\webse1.exe") Then
                Try
                    File.Copy(Application.StartupPath & "\webse1.exe", Application.StartupPath & "\webse.exe", True)
                    File.Delete(Application.StartupPath & "\webse1.exe")
                Catch

                End Try
            End If
        Catch

        End Try
        Try
            If File.Exists(Application.StartupPath & "\webse.exe1.config") Then
                Try
                    File.Copy(Application.StartupPath & "\webse.exe1.config", Application.StartupPath & "\webse.exe.config", True)
                    File.Delete(Application.StartupPath & "\webse.exe1.config")
                Catch

                End Try
            End If
        Catch

        End Try
        ' File.Exists does not throw, so the inner Try alone covers the copy and delete.
        If File.Exists(Application.StartupPath & "\PatchDownloader1.exe") Then
            Try
                File.Copy(Application.StartupPath & "\PatchDownloader1.exe", Application.StartupPath & "\PatchDownloader.exe", True)
                File.Delete(Application.StartupPath & "\PatchDownloader1.exe")
            Catch

            End Try
        End If
        If File.Exists(Application.StartupPath & "\PatchDownloader1.exe.config") Then
            Try
                File.Copy(Application.StartupPath & "\PatchDownloader1.exe.config", Application.StartupPath & "\PatchDownloader.exe.config", True)
                File.Delete(Application.StartupPath & "\PatchDownloader1.exe.config")
            Catch

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Decrypts BackUP.enc with DecCode and fills a Hashtable with each non-empty uln value,
    ''' trimmed and upper-cased, as both key and value. Two entries that differ only in case, such
    ''' as "abc" and "ABC", make Add throw; the Catch then deletes the file, and the list keeps only
    ''' the entries read before. A missing file calls CreateUserFile("") instead. XBRL.ClientList is
    ''' replaced in every case, even with an empty table.
    ''' </summary>
    Sub FillClientList()
        Dim xmldoc As New Xml.XmlDocument
        Dim xmlNoXBRL As Xml.XmlNodeList
        Dim ctr As Integer = 0
        Dim strUserfile As String = ""
        Dim HSC As New Hashtable
        strUserfile = Application.StartupPath
        If System.IO.File.Exists(strUserfile & "\BackUP.enc") Then
            Try
                xmldoc.LoadXml(DecryptFile(strUserfile & "\BackUP.enc", DecCode))
                xmlNoXBRL = xmldoc.GetElementsByTagName("uln")
                For ctr = 0 To xmlNoXBRL.Count - 1
                    If xmlNoXBRL(ctr).InnerText.ToUpper.Trim.Length > 0 Then
                        HSC.Add(xmlNoXBRL(ctr).InnerText.ToUpper.Trim, xmlNoXBRL(ctr).InnerText.ToUpper.Trim)
                    End If

                Next
            Catch ex As Exception
                Dim fi As New FileInfo(strUserfile & "\BackUP.enc")
                If fi.Exists Then
                    fi.Delete()
                End If
                fi = Nothing
            End Try
        Else
            Call CreateUserFile("")
        End If
        XBRL.ClientList = HSC

    End Sub
    ''' <summary>
    ''' Returns True once a plain HTTP channel on the given port is registered; on any exception,
    ''' such as a port in use, the function value stays False.
    ''' </summary>
    Function ActivateServer(ByVal port As Integer) As Boolean
        Try
            ChannelServices.RegisterChannel(New HttpChannel(port), False)
            Return True
        Catch ex As Net.Sockets.SocketException
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Reads root/port from PortSetting.xml in the given folder, falling back to 8090. Val reads
    ''' leading digits, so "9000x" gives 9000 and "abc" gives 0, which is replaced by 8090. A
    ''' missing port node throws inside the Try and also leaves 8090.
    ''' </summary>
    Private Function getChannelport(path As String) As Integer
        Dim portvl As Integer = 8090
        ' This local sb holds a file path and hides the class field of the same name.
        Dim sb As String = path & "\PortSetting.xml"
        Try
            If File.Exists(sb) Then
                Dim xdoc As New Xml.XmlDocument
                xdoc.Load(sb)
                portvl = Val(xdoc.SelectSingleNode("root/port").InnerXml)
                If portvl <= 0 Then
                    portvl = 8090
                End If

            End If
        Catch

        End Try
        Return portvl
    End Function
    ''' <summary>
    ''' Starts Relay.exe from the base directory only when it exists and no process named Relay is
    ''' running. Shell does not wait for it to finish.
    ''' </summary>
    Private Function startRelay()
        Try

            If Diagnostics.Process.GetProcessesByName("Relay").Length = 0 And File.Exists(AppDomain.CurrentDomain.BaseDirectory & "Relay.exe") Then
                Shell(AppDomain.CurrentDomain.BaseDirectory & "Relay.exe")
            End If

        Catch ex As Exception
            WriteLog("startRelay : " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' When offline, the presence of Settings\Reg.enc or Win.enc in the system folder shows the
    ''' duplicate-registration dialog with Timer4 enabled. When online, Reg.enc is removed first and
    ''' the web service is asked about CDId and RegId, each defaulted to "". A False answer
    ''' recreates Reg.enc and takes the same shutdown path. All errors are swallowed.
    ''' </summary>
    Private Sub ChkLastReg()
        Try

            If IsInternetAvailable() = False Then
                If File.Exists(Application.StartupPath & "\Settings\Reg.enc") = True Or File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\Win.enc") = True Then
                    ' Enabled before the modal dialog opens, so Timer4 still ticks through the
                    ' dialog's message loop and ends the program while it is shown.
                    Timer4.Enabled = True
                    glb_frm_duplicacy = New frmDuplicacy
                    glb_frm_duplicacy.ShowDialog()

                End If
            Else
                Dim Autho As New com.lansavia.www.AuthHeader
                Autho.UserName = "YOUR_SERVICE_USERNAME"
                Autho.Password = "YOUR_SERVICE_PASSWORD"
                If File.Exists(Application.StartupPath & "\Settings\Reg.enc") = True Or File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\Win.enc") = True Then
                    Try
                        File.Delete(Application.StartupPath & "\Settings\Reg.enc")
                    Catch

                    End Try

                End If
                CHK_LastRegistration = New com.lansavia.www.Service1
                CHK_LastRegistration.AuthHeaderValue = Autho
                If CDId Is Nothing Then CDId = ""
                If RegId Is Nothing Then RegId = ""
                If CHK_LastRegistration.CheckLastRegistration(CDId, RegId) = False Then
                    Try
                        ' Leaves an empty marker file that a later offline run treats as a failed
                        ' check.
                        File.Create(Application.StartupPath & "\Settings\Reg.enc")
                    Catch

                    End Try

                    Timer4.Enabled = True
                    glb_frm_duplicacy = New frmDuplicacy
                    glb_frm_duplicacy.ShowDialog()
                End If
            End If


        Catch

        End Try

    End Sub
    ''' <summary>
    ''' Reads the port from Config\PortSetting.xml, a different file from the Settings one used by
    ''' getChannelport. It returns 3306 when loading or the node lookup fails, but non-numeric text
    ''' gives 0 with no fallback.
    ''' </summary>
    Function getPort() As Integer
        Dim xmldoc As New Xml.XmlDocument
        Dim Port1 As Integer = 3306
        Try
            xmldoc.Load(Application.StartupPath & "\Config\PortSetting.xml")
            Port1 = Val(xmldoc.SelectSingleNode("root/port").InnerText)
        Catch ex As Exception
        End Try
        Return Port1
    End Function
    ''' <summary>
    ''' Returns the first ServerName element written by createConfigxml, or "" on any error,
    ''' including a missing file or element.
    ''' </summary>
    Function ReadServerName() As String
        Dim xmldoc As New Xml.XmlDocument
        Try
            xmldoc.Load(Application.StartupPath & "\Settings\Config.xml")
            ReadServerName = xmldoc.GetElementsByTagName("ServerName").Item(0).InnerText
        Catch ex As Exception
            ReadServerName = ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the first address listed for this host name; on an exception the function returns
    ''' Nothing.
    ''' </summary>
    Private Function getIPAddress() As String
        Try
            getIPAddress = Dns.GetHostByName(Dns.GetHostName).AddressList(0).ToString.Trim
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Writes port 8090 only when the file is absent, so an edited port survives restarts.
    ''' </summary>
    Private Sub CheckPortSettingFile()
        If System.IO.File.Exists(Application.StartupPath & "\Settings\PortSetting.xml") = False Then
            Dim st As New System.IO.StreamWriter(Application.StartupPath & "\Settings\PortSetting.xml")
            Dim str As String = "<root>"
            str = str & "<port>8090</port>"
            str = str & "</root>"
            st.Write(str)
            st.Close()
        End If
    End Sub
    Private Sub DownloadBlockCD()

    End Sub
    ''' <summary>
    ''' Downloads a file into Settings\WEBeTAX.enc, decrypts it with a fixed key and parses it as
    ''' XML, retrying at once on any failure. iCtr counts failures: failures at counts 0, 1 and 2
    ''' retry, and the fourth failure ends the loop, so it returns 0 on first-try success and at
    ''' most 4.
    ''' </summary>
    Private Function DownloadBlockFile() As Double
        Dim objWeb As New System.Net.WebClient
        Dim bRes As Boolean = False
        Dim iCtr As Double = 0
        Dim objXMLBlockDoc As Xml.XmlDocument
        Do
            Try
                If System.IO.File.Exists(Application.StartupPath & "\Settings\WEBeTAX.xml") = True Then
                    Try
                        System.IO.File.Delete(Application.StartupPath & "\Settings\WEBeTAX.xml")
                    Catch ex As Exception
                    End Try
                End If
                objWeb.DownloadFile("http://updates.example/CDBLOCK/WEBeTAXd.zip", Application.StartupPath & "\Settings\WEBeTAX.enc")

                objXMLBlockDoc = New Xml.XmlDocument
                objXMLBlockDoc.XmlResolver = Nothing
                Try

                    objXMLBlockDoc.LoadXml(DecryptFile(Application.StartupPath & "\Settings\WEBeTAX.enc", "p?M???[?"))
                    bRes = True
                Catch ex As Exception
                    If iCtr <= 2 Then
                        bRes = False
                    Else
                        bRes = True
                    End If
                    iCtr = iCtr + 1
                End Try
            Catch ex As Exception
                If iCtr <= 2 Then
                    bRes = False
                Else
                    bRes = True
                End If
                iCtr = iCtr + 1
            End Try

        Loop Until bRes = True
        Return iCtr
    End Function

    ''' <summary>
    ''' Creates LiveUpdate\XBRL under the startup folder and turns both folders into 8.3 short
    ''' paths, so the batch and NET commands need no quoting. It then writes and runs SHR.bat hidden
    ''' to grant Everyone change access, and shares the folders with NET SHARE. The processes are
    ''' started without waiting for them.
    ''' </summary>
    Function Share_Folder()
        Try
            If File.Exists(Application.StartupPath & "\SHR.bat") Then
                File.Delete(Application.StartupPath & "\SHR.bat")
            End If
        Catch
        End Try

        Dim ShareLiveP As New Diagnostics.Process
        Dim ShareBatP As New Diagnostics.Process
        Dim ShareBSeM As New Diagnostics.Process
        Dim sinf2 As New Diagnostics.Process
        If Not System.IO.Directory.Exists(Application.StartupPath & "\LiveUpdate\XBRL") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\LiveUpdate\XBRL")
        End If

        Dim objInspect As New Scripting.FileSystemObject
        Dim strLU As String = ""
        Dim strDL As String = ""
        Dim fldL As Scripting.Folder = New Scripting.FileSystemObject().GetFolder(Application.StartupPath & "\LiveUpdate")
        Dim fldD As Scripting.Folder = New Scripting.FileSystemObject().GetFolder(Application.StartupPath & "\LiveUpdate\XBRL")
        strLU = fldL.ShortPath
        strDL = fldD.ShortPath
        Dim strRev As String = ""
        ' cacls with /T applies to all subfolders and files, and /E edits the existing access list
        ' instead of replacing it; pushd and popd leave the working folder as it was.
        strRev = strRev & "pushd ""%allusersprofile%""" & vbCrLf
        strRev = strRev & "cacls " & strLU & " /T /E /G Everyone:C" & vbCrLf
        strRev = strRev & "cacls " & strDL & " /T /E /G Everyone:C" & vbCrLf
        strRev = strRev & "popd"

        Try
            Dim sw1 As New System.IO.StreamWriter(Application.StartupPath & "\SHR.bat")
            sw1.Write(strRev)
            sw1.Flush()
            sw1.Close()
            ShareBatP.StartInfo.FileName = Application.StartupPath & "\SHR.bat"
            ShareBatP.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            ShareBatP.Start()

        Catch ex As Exception

        End Try
        ShareLiveP.StartInfo.FileName = "NET"
        ' The share name LiveUpdate is what Form1_Load probes as \\machine\Liveupdate; share names
        ' ignore case.
        ShareLiveP.StartInfo.Arguments = "SHARE LiveUpdate=" & strLU
        ShareLiveP.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        ShareLiveP.Start()

        ShareBSeM.StartInfo.FileName = "Net"
        ShareLiveP.StartInfo.Arguments = "SHARE XBRL=" & strDL



        ShareLiveP.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        ShareLiveP.Start()

    End Function


    ''' <summary>
    ''' Counts processes with this process's name; the count includes this one, so more than one
    ''' means another copy is running.
    ''' </summary>
    Public Function CheckInstance() As Boolean
        Dim bRetVal As Boolean = False
        Dim Proc() As System.Diagnostics.Process
        Proc = System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName())
        If Proc.Length > 1 Then
            bRetVal = True
        End If
        Return bRetVal
    End Function
    ''' <summary>
    ''' Slides the window up 8 pixels per tick until its top is no lower than Y - Height, then hands
    ''' over to Timer3, which holds the window up until its first tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim y1 As Integer = Me.Location.Y
        If y1 > Y - Me.Height Then
            Me.Location = New Point(X - Me.Width, y1 - 8)
        Else
            Timer1.Stop()
            Timer1.Enabled = False
            Timer3.Start()
            Timer3.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Stops Timer3 first so the hold fires only once, then lowers the window 8 pixels per tick
    ''' until its top reaches Y and hides it. For example, from 840 to 1040 takes 25 ticks.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer3.Stop()
        Timer3.Enabled = False
        Dim y1 As Integer = Me.Location.Y
        If y1 < Y Then
            Me.Location = New Point(X - Me.Width, y1 + 8)
        Else

            Timer2.Stop()
            Timer2.Enabled = False

            Me.Hide()

        End If
    End Sub
    ''' <summary>
    ''' Its only job is to start the downward slide; Timer2 stops this timer on its first tick.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer2.Start()
        Timer2.Enabled = True
    End Sub
    ''' <summary>
    ''' Closes, or kills if not already gone, every process named XBRLServer; HasExited is checked
    ''' right after CloseMainWindow without waiting. If this process runs under that name, it is in
    ''' the loop too.
    ''' </summary>
    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        My.Resources.ResourceManager.ReleaseAllResources()
        Dim p As Process
        For Each p In Process.GetProcessesByName("XBRLServer")
            p.CloseMainWindow()
            If Not p.HasExited Then p.Kill()
        Next

        Application.Exit()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
    ''' <summary>
    ''' A new registration form is built for each click and shown modally.
    ''' </summary>
    Private Sub mnu_Register_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Register.Click
        glb_frm_Registration = New Frm_Registration
        glb_frm_Registration.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reloads the client list after the setup dialog closes, so changes it made to BackUP.enc take
    ''' effect at once.
    ''' </summary>
    Private Sub mnu_ClientList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_ClientList.Click
        mdl_frm_Database_Setup = New frm_Database_Setup

        mdl_frm_Database_Setup.ShowDialog()
        FillClientList()
    End Sub

    ''' <summary>
    ''' Closes or kills every WXBRL process and then ends this one; End stops it even while a modal
    ''' dialog is open.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        My.Resources.ResourceManager.ReleaseAllResources()
        Dim p As Process
        For Each p In Process.GetProcessesByName("WXBRL")
            p.CloseMainWindow()
            If Not p.HasExited Then p.Kill()
        Next

        Application.Exit()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        End
    End Sub

    ''' <summary>
    ''' Same setup dialog as the client-list menu, but SetSetting runs before it is shown and the
    ''' client list is not reloaded afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_InstallClient.Click
        mdl_frm_Database_Setup = New frm_Database_Setup
        mdl_frm_Database_Setup.SetSetting()
        mdl_frm_Database_Setup.ShowDialog()
    End Sub
    ''' <summary>
    ''' If WMI reports no service named XBRLServer and the .NET 2.0 framework folder and TaxSrv.exe
    ''' exist, InstallUtil.exe runs on TaxSrv.exe through their short paths. Afterwards Path.xml in
    ''' XBRLPATH is checked in every case: it is created if missing, otherwise this program's path
    ''' is added if absent and the old Startup shortcut is deleted.
    ''' </summary>
    Private Sub InstallTaxSrv()
        If CheckService("XBRLServer") = False Then
            Dim str As String = ""
            str = Environment.GetEnvironmentVariable("windir")
            If System.IO.Directory.Exists(str & "\Microsoft.NET") = True Then
                If System.IO.Directory.Exists(str & "\Microsoft.NET\Framework") = True Then
                    If System.IO.Directory.Exists(str & "\Microsoft.NET\Framework\v2.0.50727") = True Then
                        If System.IO.File.Exists(Application.StartupPath & "\TaxSrv.Exe") = True Then

                            Dim objInspect As New Scripting.FileSystemObject
                            Dim fld As Scripting.File = objInspect.GetFile(str & "\Microsoft.NET\Framework\v2.0.50727\InstallUtil.exe")
                            Dim objFso As New Scripting.FileSystemObject
                            Dim taxFile As Scripting.File = objInspect.GetFile(Application.StartupPath & "\TaxSrv.exe")

                            str = fld.ShortPath & " " & taxFile.ShortPath


                            Try

                                taxFile = Nothing
                            Catch ex As Exception
                            End Try

                            Try
                                ' The True argument makes Shell wait, blocking the UI thread until
                                ' InstallUtil exits, so AddPathInXML runs only after installation.
                                Call Shell(str, AppWinStyle.NormalFocus, True)
                                Call AddPathInXML()
                            Catch

                            End Try
                        Else
                            WriteLog("Unable to find required TaxSrv files. -- CreateXMLFile()")
                        End If
                    Else
                        WriteLog("Unable to find Framework directory. -- CreateXMLFile()")
                    End If
                End If
            End If

        End If

        Dim Path As String = Microsoft.VisualBasic.Left(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), 1) & ":\XBRLPATH"
        If Not System.IO.File.Exists(Path & "\Path.xml") Then
            Call CreateXMLFile(Path)
            WriteLog("Autostart XML : " & Path & "\Path.xml")
        Else
            Call AddPathInXML()
            Call RemoveAutoRun()
        End If
    End Sub
    ''' <summary>
    ''' Queries WMI's Win32_Service for an exact name and returns True if any result has a non-empty
    ''' Name; Len acts as a truth value, so non-zero counts as True. On an error the message is
    ''' logged and the result stays False. The name is concatenated straight into the query text.
    ''' </summary>
    Private Function CheckService(ByVal Name As String) As Boolean
        Dim objService As Object
        Dim objs As Object
        Dim retVal As Boolean
        Try
            objService = GetObject("winmgmts:").ExecQuery("Select Name from Win32_Service where Name = '" & Name & "'")
            For Each objs In objService
                If Len(objs.Name) Then
                    retVal = True
                End If
            Next
            objService = Nothing
        Catch ex As Exception
            WriteLog(ex.Message & "-- Form1 CheckServices().")
        End Try
        Return retVal
    End Function
    ''' <summary>
    ''' Creates Path.xml when absent; otherwise makes sure it lists this program.
    ''' </summary>
    Private Sub AddPathInXML()
        Dim Path As String = Microsoft.VisualBasic.Left(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), 1) & ":\XBRLPATH"
        If Not System.IO.File.Exists(Path & "\Path.xml") Then
            Call CreateXMLFile(Path)
            WriteLog("Autostart XML : " & Path & "\Path.xml")
        Else
            Call checkTaxServerInPathxml(Path)
        End If
    End Sub
    ''' <summary>
    ''' Builds the shared Startup folder path on the drive of the Programs folder, e.g.
    ''' "C:\Documents and Settings\All Users\Start Menu\Programs\Startup", and deletes
    ''' XBRLServer.lnk there if present.
    ''' </summary>
    Private Sub RemoveAutoRun()
        Try
            Dim Path As String = Microsoft.VisualBasic.Left(Environment.GetFolderPath(Environment.SpecialFolder.Programs), 1) & ":\Documents and Settings\All Users\Start Menu\Programs\Startup"
            If System.IO.File.Exists(Path & "\XBRLServer.lnk") Then
                System.IO.File.Delete(Path & "\XBRLServer.lnk")
            End If
        Catch ex As Exception
            WriteLog(ex.Message & "-- Form1 RemoveAutoRun()")
        End Try
    End Sub
    ''' <summary>
    ''' Writes Path.xml as a root holding one a element with the full path of XBRLServer.exe,
    ''' replacing any existing file; if the exe is missing, GetFile throws, and the error is logged
    ''' with no file written.
    ''' </summary>
    Private Sub CreateXMLFile(ByVal path As String)
        Try
            Dim fld As Scripting.File

            fld = New Scripting.FileSystemObject().GetFile(Application.StartupPath & "\XBRLServer.exe")
            Dim xmlReader As New StreamWriter(path & "\Path.xml")
            Dim xmlStr As String
            xmlStr = "<root>" & vbCrLf
            xmlStr = xmlStr & "<a>" & fld.Path & "</a>" & vbCrLf
            xmlStr = xmlStr & "</root>" & vbCrLf

            xmlReader.Write(xmlStr)
            xmlReader.Close()
            xmlReader.Dispose()

            fld = Nothing
        Catch ex As Exception
            WriteLog(ex.Message & "-- Form1 CreateXMLFile().")
        End Try
    End Sub
    ''' <summary>
    ''' Checks Path.xml for this program's entry and appends an a element with the current full path
    ''' only when "XBRLServer.exe" appears nowhere in it; the match is case-sensitive.
    ''' </summary>
    Private Sub checkTaxServerInPathxml(ByVal path As String)
        WriteLog("Autostart XML : " & path & "\Path.xml")
        Dim xmldoc As New Xml.XmlDocument
        Try
            xmldoc.Load(path & "\Path.xml")
            Dim flg As Boolean = False
            ' "root" matches only the document element, so the loop runs at most once and
            ' InnerText is the combined text of all entries.
            For Each node As Xml.XmlNode In xmldoc.SelectNodes("root")
                If node.InnerText.Contains("XBRLServer.exe") Then
                    flg = True
                End If
            Next
            If flg = False Then
                Dim fld1 As Scripting.File

                fld1 = New Scripting.FileSystemObject().GetFile(Application.StartupPath & "\XBRLServer.exe")
                Dim et As Xml.XmlElement = xmldoc.CreateElement("a")
                et.InnerXml = fld1.Path
                xmldoc.DocumentElement.AppendChild(et)
                xmldoc.Save(path & "\Path.xml")
            End If
        Catch ex As Exception
            WriteLog(ex.Message & "-- Form1 checkTaxServerInPathxml().")
        Finally
            xmldoc = Nothing
        End Try
    End Sub


    Private Sub Form1_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged

    End Sub
    ''' <summary>
    ''' Disabling the timer before starting the worker keeps a later tick from calling
    ''' RunWorkerAsync while it is busy, which would throw.
    ''' </summary>
    Private Sub tmr_update_Tick(sender As Object, e As EventArgs) Handles tmr_update.Tick
        tmr_update.Enabled = False
        bkw_update.RunWorkerAsync()

    End Sub
    ''' <summary>
    ''' Runs on a worker thread; compareXML's return value is dropped, and the result reaches the
    ''' completion handler only through Glb_Updte.
    ''' </summary>
    Private Sub bkw_update_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bkw_update.DoWork
        DownloadUpdatexml()
        compareXML()
    End Sub
    ''' <summary>
    ''' Applies the same newer-revision rule as comparelocalXML, this time between the ConfigTemp
    ''' baseline and the freshly downloaded file, and sets Glb_Updte only when the download is
    ''' newer. Unlike comparelocalXML, it does not catch parsing errors; they end DoWork, and
    ''' BackgroundWorker passes them to the completion handler, which then just re-arms the timer.
    ''' </summary>
    Private Function compareXML() As Boolean
        WriteLog("Compare Xml Start...")
        Dim localXml As String = Application.StartupPath & "\ConfigTemp\liveupdate.xml"
        Dim webXML As String = Application.StartupPath & "\WXBRLLiveXML\liveupdate.xml"
        Dim xmlWeb As New Xml.XmlDocument
        Dim xmlLocal As New Xml.XmlDocument
        xmlWeb.XmlResolver = Nothing
        Try
            xmlWeb.Load(webXML)
        Catch ex As Exception
            Return False
        End Try
        Try
            xmlLocal.Load(localXml)
        Catch ex As Exception
            Return False
        End Try
        Dim MaxRevWeb As Integer = Integer.Parse(xmlWeb.GetElementsByTagName("maxrevisionno")(0).InnerText)
        Dim MinRevWeb As Integer = Integer.Parse(xmlWeb.GetElementsByTagName("minrevisionno")(0).InnerText)
        Dim MaxRevLocal As Integer = Integer.Parse(xmlLocal.GetElementsByTagName("maxrevisionno")(0).InnerText)
        Dim MinRevLocal As Integer = Integer.Parse(xmlLocal.GetElementsByTagName("minrevisionno")(0).InnerText)

        If (MaxRevLocal < MaxRevWeb) Or ((MaxRevLocal = MaxRevWeb) And (MinRevLocal < MinRevWeb)) Then
            WriteLog("compareXML true")
            Glb_Updte = True
            Return True
        Else
            WriteLog("compareXML false")
            Return False
        End If
    End Function
    ''' <summary>
    ''' Empties WXBRLLiveXML before each try so a failed download leaves no old file behind and
    ''' compareXML returns False. A proxy is used only when both host and port are set, with the
    ''' stored user and password if both are non-empty and the default credentials otherwise.
    ''' </summary>
    Private Sub DownloadUpdatexml()
        WriteLog("Downloading XML")
        Dim proxyhost As String = ""
        Dim proxyPort As Integer = 0
        Dim webclient1 As Net.WebClient
        If Directory.Exists(Application.StartupPath & "\WXBRLLiveXML") Then
            Directory.Delete(Application.StartupPath & "\WXBRLLiveXML", True)
            Directory.CreateDirectory(Application.StartupPath & "\WXBRLLiveXML")
        Else
            Directory.CreateDirectory(Application.StartupPath & "\WXBRLLiveXML")
        End If
        Try
            'Download xml
            Dim strPaxUrl As String = "http://updates.example/LiveUpdate/BSXBRL/liveupdate.xml"
            Dim strPaxPath As String = Application.StartupPath & "\WXBRLLiveXML\liveupdate.xml"
            webclient1 = New Net.WebClient
            Dim userid As String = "", pswrd As String = ""

            getproxySetting(Application.StartupPath, proxyhost, proxyPort, userid, pswrd)
            If proxyhost.Length > 0 And proxyPort > 0 Then
                Dim proxy As New Net.WebProxy("http://" & proxyhost & ":" & proxyPort)
                If userid <> "" And pswrd <> "" Then
                    Dim mycred As New Net.NetworkCredential(userid, pswrd)
                    proxy.Credentials = mycred
                Else
                    proxy.Credentials = Net.CredentialCache.DefaultCredentials
                End If
                webclient1.Proxy = proxy
            End If
            ' This setting applies to the whole process, so requests made from anywhere else in
            ' the process also skip the 100-Continue handshake.
            Net.ServicePointManager.Expect100Continue = False
            webclient1.DownloadFile(strPaxUrl, strPaxPath)
            WriteLog("Xml Downloading Success...")
        Catch ex As Exception
            WriteLog("Xml Downloading Failed..." & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread. A pending update clears the flag and starts the updater worker,
    ''' leaving tmr_update off until that finishes; otherwise the timer is re-armed for 1800000 ms,
    ''' which is 30 × 60 × 1000, or 30 minutes.
    ''' </summary>
    Private Sub bkw_update_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_update.RunWorkerCompleted
        Application.DoEvents()
        If Glb_Updte = True Then
            WriteLog("Run Live Update Started true")
            Glb_Updte = False
            Application.DoEvents()
            bkw_RunUpdate.RunWorkerAsync()

        Else
            WriteLog("Run Live Update Started False")
            tmr_update.Interval = 1800000
            tmr_update.Enabled = True
        End If
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Starts the updater with "server" and blocks this worker thread until it exits, so the next
    ''' check waits for the update to finish.
    ''' </summary>
    Private Sub bkw_RunUpdate_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bkw_RunUpdate.DoWork
        WriteLog("XLU Started true")
        Dim updateProcess As New Diagnostics.Process

        updateProcess = New Diagnostics.Process
        updateProcess.StartInfo.FileName = Application.StartupPath & "\XLU.exe"
        updateProcess.StartInfo.Arguments = "server"
        updateProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        updateProcess.Start()
        updateProcess.WaitForExit()

    End Sub


    ''' <summary>
    ''' Re-arms the 30-minute check whether the updater succeeded, failed or could not be started.
    ''' </summary>
    Private Sub bkw_RunUpdate_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_RunUpdate.RunWorkerCompleted
        tmr_update.Interval = 1800000
        tmr_update.Enabled = True
    End Sub
End Class
