Imports System.ComponentModel
Imports System.Threading
Imports Scripting
Imports System.Security.Cryptography
Imports System.IO
Imports System.Xml
Imports System.Text
Imports System.Globalization
Imports Microsoft.Win32
Imports BrasatiaDownload.Core.Extensions
Imports App

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Frm_Splash
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer
    Friend WithEvents tmr_Start As System.Windows.Forms.Timer
    Friend WithEvents bkw_Start As System.ComponentModel.BackgroundWorker
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tmr_Exit As System.Windows.Forms.Timer
    Friend WithEvents RegionExtender1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmr_reg As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents tmr_Registration As System.Windows.Forms.Timer
    Friend WithEvents bkw_Registration As System.ComponentModel.BackgroundWorker
    Friend WithEvents ProgressBar1 As PRGB.ProgressBar
    Friend WithEvents lbl_version As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Val("1") yields 1 and CBool turns that into True, so the registration flag starts set;
    ''' OnRegistrationTick sets it to True again only on the path that does not start
    ''' bkw_Registration.
    ''' </summary>
    Dim _registrationChecked As Boolean = CBool(Val("1"))
    Private _splashThread As Thread
    Public glb_frm_duplicacy As frmDuplicacy
    Dim _licenseService As com.lansavia.www.Service1
    Dim _dbCommand As OleDbCommand
    Dim _dbAdapter As OleDbDataAdapter
    Dim _dataSet As DataSet
    ''' <summary>
    ''' Encrypt and Decrypt share this one provider and reassign its Key and Mode before every
    ''' transform, so each call must set both itself rather than rely on what an earlier call left
    ''' behind.
    ''' </summary>
    Private Shared TripleDesProvider As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider()
    Private Shared Md5Provider As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
    Dim _fileSystem As New FileSystemObject
    Dim _registrationKey As String = ""
    Public ReStoreCompMulti As String = ""

    Dim _extensions As List(Of IExtension)
    ''' <summary>
    ''' Val parses the leading digits, so these two fields start at 32 and 6.
    ''' </summary>
    Dim _progressStep As Integer = Val("32")
    Dim _progressValue As Integer = Val("6")
    Dim _licenseThreshold As Double = CDbl(Val("0.26.274"))
    Dim _exitRequested As Boolean = CBool(Val("0"))
    Dim _settingsList As ArrayList
    Dim _restartPending As Boolean = CBool(Val("0"))

    Dim _installState As Integer = Val("1")
    Dim _licenseValid As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call, so the designer container and every
        ' timer and component placed in it are released only then, never from the finalizer path.
        If disposing Then
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Splash))
        Me.tmr_Start = New System.Windows.Forms.Timer(Me._components)
        Me.bkw_Start = New System.ComponentModel.BackgroundWorker()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tmr_Exit = New System.Windows.Forms.Timer(Me._components)
        Me.RegionExtender1 = New WebControlCS.RegionControl.RegionExtender(Me._components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.tmr_reg = New System.Windows.Forms.Timer(Me._components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me._components)
        Me.tmr_Registration = New System.Windows.Forms.Timer(Me._components)
        Me.bkw_Registration = New System.ComponentModel.BackgroundWorker()
        Me.ProgressBar1 = New PRGB.ProgressBar()
        Me.lbl_version = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.SplashNew
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(500, 280)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'tmr_Exit
        '
        Me.tmr_Exit.Interval = 1000
        '
        'RegionExtender1
        '
        Me.RegionExtender1.Form = Me
        Me.RegionExtender1.ShowFormAsRegion = True
        '
        'tmr_reg
        '
        Me.tmr_reg.Interval = 1000
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'tmr_Registration
        '
        Me.tmr_Registration.Interval = 1000
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.Color.White
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 280)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(500, 20)
        Me.ProgressBar1.StartColor = System.Drawing.Color.FromArgb(0, 122, 204)
        Me.ProgressBar1.TabIndex = 1
        '
        'lbl_version
        '
        Me.lbl_version.AutoSize = False
        Me.lbl_version.BackColor = System.Drawing.Color.Transparent
        Me.lbl_version.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_version.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_version.ForeColor = System.Drawing.Color.White
        Me.lbl_version.Location = New System.Drawing.Point(0, 0)
        Me.lbl_version.Name = "lbl_version"
        Me.lbl_version.Size = New System.Drawing.Size(150, 20)
        Me.lbl_version.TabIndex = 0
        Me.lbl_version.Text = "Version"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lbl_version)
        Me.Panel1.Location = New System.Drawing.Point(340, 250)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(150, 20)
        Me.Panel1.TabIndex = 2
        Me.Panel1.Visible = False
        '
        'Frm_Splash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.PlaceholderIcon
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(500, 300)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_Splash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Splash"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Picks the registry subkey name from KeyList.xml, then makes sure
    ''' HKCU\SOFTWARE\iXBRL\&lt;name&gt; exists with its default value set to that name, and that
    ''' its FOLDER child holds the startup path with a trailing backslash. For example, a subkey
    ''' element with id " BSXBRL " and value "Acme" gives SOFTWARE\iXBRL\Acme.
    ''' </summary>
    Private Sub CheckRegistration()
        Dim keyName As String
        Dim xnList As XmlNodeList
        Try
            keyName = "Default"
            If IO.File.Exists(Application.StartupPath & "\KeyList.xml") Then
                Try
                    Dim xmlDoc As XmlDocument = New XmlDocument()
                    xmlDoc.Load(Application.StartupPath & "\KeyList.xml")
                    xnList = xmlDoc.SelectNodes("/keylist/subkey")
                    For Each xn As XmlNode In xnList
                        ' The id is trimmed before the comparison, and Exit For makes the first
                        ' matching element win. An element without an id attribute makes .Value
                        ' throw, and the catch below then falls back to "Default".
                        If Trim(xn.Attributes("id").Value) = "BSXBRL" Then
                            keyName = xn.Attributes("value").Value
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    keyName = "Default"
                End Try
            End If
            ' A failure here is reported with code 01, but the steps after it still run. If they
            ' fail as well, the outer handler reports code 02 and skips the remaining writes.
            Try
                Using createdKey As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\iXBRL\" & keyName)
                End Using
            Catch ex As Exception
                MsgBox("< bksplfll 01 > Exception : " & ex.Message)
            End Try
            Using rootKey As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\iXBRL\" & keyName)
                rootKey.SetValue("", keyName, RegistryValueKind.String)
            End Using
            Using folderKey As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\iXBRL\" & keyName & "\FOLDER")
                folderKey.SetValue("", Application.StartupPath & "\", RegistryValueKind.String)
            End Using
        Catch ex As Exception
            MsgBox("< bksplfll 02 > Exception : " & ex.Message)
        End Try
    End Sub

    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Dispose is queued with BeginInvoke, so it runs on the UI thread only after this
        ' FormClosing handler has returned, not while the close is still in progress.
        BeginInvoke(New System.Windows.Forms.MethodInvoker(Sub() Dispose(True)))
    End Sub

    ''' <summary>
    ''' Builds an en-US culture that takes its date format from en-GB, so dates print day before
    ''' month while numbers keep the US format. Only the calling thread is affected, and any error
    ''' leaves that thread's culture unchanged without a message.
    ''' </summary>
    Private Sub ApplyCulture()
        Try
            Dim culture As CultureInfo = New CultureInfo("en-US")
            culture.DateTimeFormat = New CultureInfo("en-GB").DateTimeFormat
            culture.NumberFormat = New CultureInfo("en-US").NumberFormat
            Thread.CurrentThread.CurrentCulture = culture
            Thread.CurrentThread.CurrentUICulture = culture
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CloseDuplicateProcesses()
        Try
            Dim currentProcess As Process = Process.GetCurrentProcess()
            If currentProcess Is Nothing Then
                Dim processes As Process() = Process.GetProcessesByName("BSXBRL")
                For Each runningProcess As Process In processes
                    MsgBox("Another instance of the application is running and will be closed.")
                    runningProcess.Kill()
                Next
            Else
                MsgBox("The application is already running and will be closed.")
                currentProcess.Kill()
            End If
        Catch ex As Exception
            ' Any failure while listing or killing processes, such as access being denied, ends
            ' the loop early and is shown in this single message box.
            MsgBox("Error while closing running instances : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' MD5 always produces 16 bytes, which TripleDES accepts as a two-key key, so any string,
    ''' including an empty one, can serve as a key.
    ''' </summary>
    Private Shared Function HashKey(ByVal key As String) As Byte()
        Return Md5Provider.ComputeHash(Encoding.UTF8.GetBytes(key))
    End Function

    Private Function ValidateLicense() As Boolean
        ' The list is rebuilt on every call. OnRegistrationTick reads it through Contains, which
        ' compares the strings case-sensitively, so a CD key matches an entry only if it is
        ' spelled exactly the same.
        _settingsList = New ArrayList()
        Dim keyIndex1 As Integer = _settingsList.Add(UCase("EXCLUDED-KEY-01"))
        Dim keyIndex2 As Integer = _settingsList.Add("EXCLUDED-KEY-02")
        Dim keyIndex3 As Integer = _settingsList.Add("EXCLUDED-KEY-03")
        Dim keyIndex4 As Integer = _settingsList.Add("EXCLUDED-KEY-04")
        Dim keyIndex5 As Integer = _settingsList.Add("EXCLUDED-KEY-05")
        Dim keyIndex6 As Integer = _settingsList.Add("EXCLUDED-KEY-06")
        Dim keyIndex7 As Integer = _settingsList.Add("EXCLUDED-KEY-07")
        Dim keyIndex8 As Integer = _settingsList.Add("EXCLUDED-KEY-08")
        Dim keyIndex9 As Integer = _settingsList.Add("EXCLUDED-KEY-09")
        Dim keyIndex10 As Integer = _settingsList.Add("EXCLUDED-KEY-10")
        Dim keyIndex11 As Integer = _settingsList.Add("EXCLUDED-KEY-11")
        Dim keyIndex12 As Integer = _settingsList.Add("EXCLUDED-KEY-12")
    End Function

    ''' <summary>
    ''' The text is UTF-8 encoded, encrypted in ECB mode with PKCS7 padding, and returned as Base64.
    ''' Decrypt reverses this only when it is given the same key string.
    ''' </summary>
    Friend Shared Function Encrypt(ByVal text As String, ByVal key As String) As String
        TripleDesProvider.Key = HashKey(key)
        TripleDesProvider.Mode = CipherMode.ECB
        Dim buffer As Byte() = Encoding.UTF8.GetBytes(text)
        Return Convert.ToBase64String(TripleDesProvider.CreateEncryptor().TransformFinalBlock(buffer, 0, buffer.Length))
    End Function

    ''' <summary>
    ''' Any failure, whether malformed Base64 or a wrong key that breaks the padding check, returns
    ''' an empty string, so callers cannot tell a failure apart from an empty plaintext.
    ''' </summary>
    Private Shared Function Decrypt(ByVal text As String, ByVal key As String) As String
        Dim result As String
        Try
            TripleDesProvider.Key = HashKey(key)
            TripleDesProvider.Mode = CipherMode.ECB
            Dim buffer As Byte() = Convert.FromBase64String(text)
            result = Encoding.UTF8.GetString(TripleDesProvider.CreateDecryptor().TransformFinalBlock(buffer, 0, buffer.Length))
        Catch ex As Exception
            result = ""
        End Try
        Return result
    End Function

    Private Sub OnRegistrationTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr_Registration.Tick
        ' The timer is disabled first so the check runs once, before the modal message box holds
        ' up the UI thread.
        tmr_Registration.Enabled = False
        MsgBox("Verifying registration details.")
        Dim blnValid As Boolean = ValidateLicense()
        _exitRequested = False
        ' VB's And evaluates both operands. A non-demo install whose trimmed CD key is not in the
        ' list hands over to bkw_Registration and returns, leaving Rate, MaxYearAllowed_New and
        ' the flag as they were.
        If _settingsList.Contains(Trim(XBRL.CDKey)) = False And XBRL.IsDemo = False Then
            bkw_Registration.RunWorkerAsync()
            Exit Sub
        End If
        ' Demo installs and keys found in the list take this path: Rate and MaxYearAllowed_New are
        ' reset to 0, and the check is marked as done.
        AppSettings.Rate = 0
        XBRL.MaxYearAllowed_New = 0
        _registrationChecked = True
    End Sub
End Class
