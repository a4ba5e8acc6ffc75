Imports System.Xml
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports App

Partial Public Class login
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decides whether the audit file is recorded again and stores the choice as ReportType (1
    ''' records, 0 does not). A newly created company always gets 1 with no prompt and no database
    ''' update. Otherwise prompts run only when ReportType is already 0; any other value leaves
    ''' everything unchanged. Example: ReportType 0, the user answers No then Yes, and BackupData
    ''' succeeds, so ReportType becomes 1 and is written to tblCompany.
    ''' </summary>
    Private Sub ProcessLogin()
        Try
            Dim ck As Boolean = False
            If AppSettings.ReportType = 0 Then
                ck = True
            End If


            If _compCreated Then
                ck = True
            End If

            If ck Then
                If _compCreated Then
                    AppSettings.ReportType = 1
                Else
                    ' If the user declines a full redo, a second prompt offers recording only the
                    ' current year, and that path needs a successful backup first.
                    If MessageBox.Show("Audit File already done earlier for " & AppSettings.Current & "_" & AppSettings.Original & " ." & vbNewLine & "Want to do again?", "TaxOffice", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        AppSettings.ReportType = 1
                        ck = True
                    ElseIf MessageBox.Show("Whether to audit file for only current year ?", "TaxOffice", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        If BackupData() Then
                            AppSettings.ReportType = 1
                            ck = True
                        Else
                            AppSettings.ReportType = 0
                            ck = False
                        End If
                    Else
                        AppSettings.ReportType = 0
                        ck = False
                    End If

                    If ck Then
                        ' Opens the same per-company XML store that IsValidLogin selected, using
                        ' the numeric company id it saved in CompanyName2.
                        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & "Comp_" & CStr(AppSettings.CompanyName2) & ".xml", Application.StartupPath, 0)
                        ' Zero affected rows or any non-blank ConnectionStatus counts as failure.
                        ' The string comparison with "" is true for any non-empty text.
                        If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, "Update tblCompany set WhetherToRecord='" & AppSettings.ReportType.ToString() & "'", AppSettings.ConnectionStatus, Nothing)) = 0 Or Trim(AppSettings.ConnectionStatus) > "" Then
                            Dim ch As DialogResult = MessageBox.Show("Error : " & AppSettings.ConnectionStatus)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            SessionState.ShowError("Record Error : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reports this login to the web service only when the server is reachable. Every error is
    ''' shown rather than thrown, so the login flow continues.
    ''' </summary>
    Private Sub SaveLoginDetail()
        Try
            If SessionState.IsServerConnected() Then
                Dim ServiceName As New BSXBRL.com.lansavia.www.Service1
                Dim softinfo As New BSXBRL.com.lansavia.www.softwareinfo
                Dim AuthHed As New BSXBRL.com.lansavia.www.AuthHeader
                Dim ProxySt As String = ""
                Dim PortSt As Integer = 0
                Dim UnameSt As String = ""
                Dim PassSt As String = ""
                SessionState.GetProxyDetails(Application.StartupPath, ProxySt, PortSt, UnameSt, PassSt)
                If Len(ProxySt) > 0 And PortSt > 0 Then
                    Dim newProxy As New WebProxy("http://" & ProxySt & ":" & CType(PortSt, String))
                    ' Explicit credentials need both a user name and a password. If either is
                    ' blank, the process's default credentials are used instead.
                    If UnameSt > "" And PassSt > "" Then
                        Dim myNetworkCredential As New NetworkCredential(UnameSt, PassSt)
                        newProxy.Credentials = myNetworkCredential
                    Else
                        newProxy.Credentials = CredentialCache.DefaultCredentials
                    End If
                    ServiceName.Proxy = newProxy
                End If

                AuthHed.UserName = "<SERVICE_USER>"
                AuthHed.Password = "<SERVICE_PASSWORD>"
                softinfo.CDKey = XBRL.CDKeyFull
                softinfo.CdKeyFirst = Trim(XBRL.CDKey)
                softinfo.CompName = AppSettings.CompanyId
                ' The date is sent as day/month/year text and the time as the time-of-day string.
                ' TotalAssessee is the number of companies listed in the combo.
                softinfo.LoginDate = Trim(Date.Now.Date.ToString("dd/MM/yyyy"))
                softinfo.LoginTime = Date.Now.TimeOfDay.ToString()
                softinfo.TotalAssessee = cmb_Comp.Items.Count

                ServiceName.AuthHeaderValue = AuthHed
                ' The service's return value is not inspected.
                Dim str As Object = ServiceName.SaveDetail(softinfo)
            End If
        Catch ex As Exception
            SessionState.ShowError("Record Error : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' On a valid login, remembers the chosen company in Cred.dat, opens the selected year through
    ''' btn_Ok_Click, and then records the login remotely.
    ''' </summary>
    Private Sub OnLoginClick(sender As Object, e As EventArgs) Handles btn_login.Click
        Try
            If IsValidLogin() Then
                Try
                    ' Deleting first and then writing with append False leaves Cred.dat with one
                    ' line. A failed delete is ignored because the writer overwrites the file
                    ' anyway.
                    If IO.File.Exists(Application.StartupPath & "\Cred.dat") Then
                        File.Delete(Application.StartupPath & "\Cred.dat")
                    End If
                Catch ex As Exception
                End Try


                ' These values are set before btn_Ok_Click runs, so that handler sees them.
                _openType = 1
                AppSettings.IsLoggedIn = False
                AppSettings.ShowGridLines = False
                AppSettings.ShowToolbar = False
                Dim fw As New StreamWriter(Application.StartupPath & "\Cred.dat", False)
                ' The display name written here is read back by LoadCompanies to preselect the
                ' same company next time.
                fw.WriteLine(cmb_Comp.SelectedItem)
                fw.Flush()
                fw.Close()
                btn_Ok_Click(Nothing, Nothing, cmb_Year.SelectedIndex, cmb_Year.SelectedItem)
                SaveLoginDetail()

                ' The form closes only when _flagTwo has been set, which happens outside this
                ' method.
                If _flagTwo Then
                    Me.Close()
                End If

            Else
                ' _flagThree is set by IsValidLogin when reading the company store reports an
                ' error. It separates a data problem from a wrong user name or password.
                If Not _flagThree Then
                    Dim a As MsgBoxResult = MsgBox("Invalid Login", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                Else
                    Dim bb As DialogResult = MessageBox.Show("Please fill in Valid Data")
                End If


            End If
        Catch ex As Exception
            SessionState.ShowError("Record Error : " & ex.Message)
        End Try
    End Sub

    Private Sub OnCloseClick(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the company master form modally and then reloads the list, so a company added there
    ''' shows up at once.
    ''' </summary>
    Private Sub OnCompanyClick(sender As Object, e As EventArgs) Handles btn_create.Click
        AppSettings.ShowToolbar = True
        AppSettings.IsDirty = True
        FormRegistry.CompanyMasterForm = New Frm_CompanyMas
        FormRegistry.CompanyMasterForm.ldFromLogin = True
        Dim a As DialogResult = FormRegistry.CompanyMasterForm.ShowDialog()
        Call LoadCompanies()
    End Sub

    ''' <summary>
    ''' Fills three parallel lists whose indices always match: display names, CompId values, and
    ''' trimmed upper-case names. IsValidLogin reads ItemData by SelectedIndex, and LoadCompanies
    ''' searches ItemData1, so all three must be added together in this order.
    ''' </summary>
    Private Sub LoadCompanyItems()
        Try
            cmb_Comp.Items.Clear()
            cmb_Comp.ItemData.Clear()
            cmb_Comp.ItemData1.Clear()

            For Each dr As DataRow In _compTable.Rows
                Dim itemIndex As Integer = cmb_Comp.Items.Add(CStr(dr("NameofAssessee")))
                Dim dataIndex As Integer = cmb_Comp.ItemData.Add(CStr(dr("CompId")))
                Dim data1Index As Integer = cmb_Comp.ItemData1.Add(Trim(UCase(CStr(dr("NameofAssessee")))))
            Next
            ' With no rows, setting index 0 throws and the catch swallows it. LoadCompanies calls
            ' this only when rows exist.
            cmb_Comp.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads tblCompany from Company.xml. If no company exists, the company master form is shown
    ''' once and the table is read again; if it is still empty, the combo stays empty.
    ''' </summary>
    Private Sub LoadCompanies()
        Try
            Dim rs As New RemoteClass.RemoteServer

            rs.InitialiseConn(AppSettings.Connection, "Data Source=" & Application.StartupPath & "\Company.xml", Application.StartupPath, 0)

            _compTable = New DataTable
            rs.GetDataTable(AppSettings.Connection, "tblCompany", AppSettings.ConnectionStatus, _compTable, "")
            If _compTable.Rows.Count = 0 Then
                FormRegistry.CompanyMasterForm = New Frm_CompanyMas
                Dim rs1 As DialogResult = FormRegistry.CompanyMasterForm.ShowDialog()
                rs.InitialiseConn(AppSettings.Connection, "Data Source=" & Application.StartupPath & "\Company.xml", Application.StartupPath, 0)

                _compTable = New DataTable
                rs.GetDataTable(AppSettings.Connection, "tblCompany", AppSettings.ConnectionStatus, _compTable, "")
                If _compTable.Rows.Count <> 0 Then
                    LoadCompanyItems()
                End If
            Else

                LoadCompanyItems()

            End If

            rs = Nothing

            ' Restores the last used company. The stored name is trimmed and upper-cased to match
            ' ItemData1, so " abc ltd" selects the entry shown as "ABC Ltd".
            Try
                If IO.File.Exists(Application.StartupPath & "\Cred.dat") Then
                    Dim rs1 As New StreamReader(Application.StartupPath & "\Cred.dat")
                    Dim i As String = ""
                    i = rs1.ReadLine()
                    rs1.Dispose()
                    rs1.Close()
                    If i IsNot Nothing Then
                        If cmb_Comp.ItemData1.Contains(Trim(UCase(i))) Then
                            cmb_Comp.SelectedIndex = cmb_Comp.ItemData1.IndexOf(Trim(UCase(i)))
                        End If
                    End If
                End If
            Catch ex As Exception
                Dim bb As DialogResult = MessageBox.Show("Error : " & ex.Message)
            End Try
        Catch ex As Exception
            Dim bb As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the typed credentials against the selected company's own store,
    ''' Data\Comp_&lt;CompId&gt;.xml. On success it publishes the company and year into AppSettings
    ''' for the rest of the session.
    ''' </summary>
    Private Function IsValidLogin() As Boolean
        Dim per As Boolean
        Try
            Dim strConn As String = "Data Source=" & Application.StartupPath & "\Data\"
            Dim strCompId As String = "Comp_" & CStr(cmb_Comp.ItemData(cmb_Comp.SelectedIndex))
            _remoteServer.InitialiseConn(AppSettings.Connection, strConn & strCompId & ".xml", Application.StartupPath, 0)
            Dim dtnew As System.Data.DataTable = New DataTable
            _remoteServer.GetDataTable(AppSettings.Connection, "tblLogin", AppSettings.ConnectionStatus, dtnew, "")
            _remoteServer.InitialiseConn(AppSettings.Connection, strConn & strCompId & ".xml", Application.StartupPath, 0)
            Dim dtnew2 As System.Data.DataTable = New DataTable
            _remoteServer.GetDataTable(AppSettings.Connection, "tblCompanyDetail", AppSettings.ConnectionStatus, dtnew2, "")

            ' Only the status text is checked here, so an error from either table read is caught.
            ' _flagThree then makes the caller show the data-error message.
            If AppSettings.ConnectionStatus.Contains("Error") Then
                _flagThree = True
                per = False
                Return per
            End If

            _flagThree = False
            ' Only the first tblLogin row is compared, with an exact, case-sensitive match. An
            ' empty table throws here, the catch reports it, and per keeps its default False.
            Dim dr As DataRow = dtnew.Rows(0)
            If txt_login.Text = CStr(dr("UserName")) And txt_Password.Text = CStr(dr("Password")) Then
                AppSettings.CompanyId = strCompId
                ' The CompId is stored as an integer. For example, CompId "5" gives CompanyId
                ' "Comp_5" and CompanyName2 5, which ProcessLogin and BackupData reuse.
                AppSettings.CompanyName2 = CInt(CStr(cmb_Comp.ItemData(cmb_Comp.SelectedIndex)))
                AppSettings.Version = cmb_Comp.Text
                AppSettings.DatabaseName = CStr(cmb_Year.SelectedItem)
                per = True
                Return per
            End If
            per = False

        Catch ex As Exception
            SessionState.ShowError("Record Error : " & ex.Message)
        End Try

        Return per
    End Function

    Private Sub OnPlaceholderEvent(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' A licensed copy limited to three years may continue only as the Professional type. Otherwise
    ''' the worker thread is aborted after the error is shown.
    ''' </summary>
    Private Sub CheckDemoLimit()
        If Not XBRL.IsDemo Then
            If XBRL.MaxYearAllowed = 3 Then             'for Professional version 3 year
                If XBRL.Type <> IITEnType.Professional Then
                    SessionState.ShowError("Cannot Enter More Years")
                    _worker.Abort()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A True result from IsCdKeyRegistered means the key is treated as expired. The message is
    ''' followed by End, which terminates the whole process.
    ''' </summary>
    Private Sub RunStartupCheck()
        If IsCdKeyRegistered() Then
            Timer1.Enabled = True
            Dim a As MsgBoxResult = MsgBox("Software Key Expired. Please enter Key Again ", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
            End
        End If
    End Sub

    ''' <summary>
    ''' Returns True to reject the key and False to accept it. With no server connection it accepts
    ''' without checking. Four or more failed decrypt attempts during the download reject it.
    ''' Otherwise the key must appear in the decrypted list.
    ''' </summary>
    Private Function IsCdKeyRegistered() As Boolean
        Dim newstr As String
        Dim Au As Boolean
        Dim xml_Doc As XmlDataDocument = New XmlDataDocument
        Dim fso As New Scripting.FileSystemObjectClass

        Au = False
        If Not SessionState.IsServerConnected() Then
            Au = False
        ElseIf DownloadWithRetry() >= 4 Then
            Au = True
        Else
            ' All lines of CDKey.txt are joined, and the first eight characters become the key.
            ' For example, "ABCD1234XYZ" gives "ABCD1234". Text shorter than eight characters
            ' leaves the earlier XBRL.CDKey unchanged.
            If File.Exists(Application.StartupPath & "\CDKey.txt") Then
                Dim newfile As StreamReader = File.OpenText(Application.StartupPath & "\CDKey.txt")
                Dim keyReader As New StreamReader(Application.StartupPath & "\CDKey.txt")

                Do While keyReader.Peek() <> -1
                    newstr = newstr & keyReader.ReadLine()
                Loop
                keyReader.Close()
                keyReader.Dispose()

                If Len(newstr) >= 8 Then
                    XBRL.CDKey = newstr.Substring(0, 8)
                End If
            End If

            Try
                xml_Doc.XmlResolver = Nothing
                ' A CDKey.xml that cannot be decrypted or parsed leads to acceptance, not
                ' rejection.
                xml_Doc.LoadXml(DecryptFile(Application.StartupPath & "\CDKey.xml", "KEY_HERE"))
            Catch ex As Exception
                Au = False
                Return Au
            End Try

            Dim AllReader As XmlNodeList = xml_Doc.GetElementsByTagName("key")

            For Each readernode As XmlNode In AllReader
                ' Both sides are compared exactly, apart from trimming the element text, so "
                ' ABCD1234 " matches the key "ABCD1234".
                If XBRL.CDKey = Trim(readernode.InnerText) Then
                    Au = False
                    Return Au
                End If
            Next
            Au = True
        End If
        Return Au
    End Function

    ''' <summary>
    ''' Enabled just before the expiry message; ending the process on a tick is a second path out if
    ''' the message box returns.
    ''' </summary>
    Private Sub OnTimerTick(sender As Object, e As EventArgs) Handles Timer1.Tick
        End
    End Sub

    ''' <summary>
    ''' Downloads the key list into CDKey.xml and returns the number of failed decrypt attempts. A
    ''' download exception returns 0 at once. Traced: failures with X at 0 to 3 loop again, and the
    ''' fifth failure stops with X=5. A success after four failures returns 4, so any result of 4 or
    ''' more means at least four failures.
    ''' </summary>
    Private Function DownloadWithRetry() As Double
        Dim X As Double
        Dim Check As New Net.WebClient
        Dim Downloaded As Boolean

        Downloaded = False
        X = 0

        Do
            Try

                If Not IO.Directory.Exists(Application.StartupPath & "\Download Update") Then
                    Dim newdir As DirectoryInfo = IO.Directory.CreateDirectory(Application.StartupPath & "\Download Update")
                End If
                Dim updatefile As Xml.XmlDocument
                Try
                    Check.DownloadFile("http://www.updates.example/updatefile.xml", Application.StartupPath & "\Download Update\updatefile.xml")
                Catch ex As Exception
                    Return 0
                End Try
                ' A stale updatefile.old is removed if present; failure to delete is ignored.
                If File.Exists(Application.StartupPath & "\Download Update\updatefile.old") Then
                    Try
                        File.Delete(Application.StartupPath & "\Download Update\updatefile.old")
                    Catch ex As Exception
                    End Try
                End If
                If File.Exists(Application.StartupPath & "\Download Update\updatefile.xml") Then
                    File.Copy(Application.StartupPath & "\Download Update\updatefile.xml", Application.StartupPath & "\CDKey.xml", True)
                Else
                    ' If no file was downloaded, the loop still tries to decrypt whatever
                    ' CDKey.xml already holds.
                    Downloaded = False
                End If
                updatefile = New Xml.XmlDocument
                updatefile.XmlResolver = Nothing
                Try
                    updatefile.LoadXml(DecryptFile(Application.StartupPath & "\CDKey.xml", "KEY_HERE"))
                    Downloaded = True
                Catch ex As Exception
                    If X <= 3 Then
                        Downloaded = False
                    Else
                        Downloaded = True
                    End If
                    X += 1
                End Try
            Catch ex As Exception
                If X <= 3 Then
                    Downloaded = False
                Else
                    Downloaded = True
                End If
                X += 1
            End Try
        Loop While Downloaded = False
        Return X

    End Function


#Disable Warning BC42105 ' Function 'DecryptFile' doesn't return a value on all code paths
#Disable Warning BC42105 ' Function 'DecryptFile' doesn't return a value on all code paths
    ''' <summary>
    ''' DES needs a 64-bit key, so sKey must be exactly eight ASCII characters. It is also used as
    ''' the IV. Any failure, including a wrong key length, returns Nothing, and the callers' LoadXml
    ''' then fails inside their own Try blocks.
    ''' </summary>
    Public Function DecryptFile(ByVal sInputFilename As String, ByVal sKey As String) As String
        Try
            Dim DES As New DESCryptoServiceProvider()
            'A 64 bit key and IV is required for this provider.
            'Set secret key For DES algorithm.
            DES.Key = ASCIIEncoding.ASCII.GetBytes(sKey)
            'Set initialization vector.
            DES.IV = ASCIIEncoding.ASCII.GetBytes(sKey)
            'Create a file stream to read the encrypted file back.
            Using fsread As New FileStream(sInputFilename,
               FileMode.Open,
               FileAccess.Read)
                'Create a DES decryptor from the DES instance.
                Dim desdecrypt As ICryptoTransform
                desdecrypt = DES.CreateDecryptor()
                'Create crypto stream set to read and do a 
                'DES decryption transform on incoming bytes.
                Dim cryptostreamDecr As New CryptoStream(fsread,
                   desdecrypt,
                   CryptoStreamMode.Read)
                'Return the contents of the decrypted file.
                Return New StreamReader(cryptostreamDecr).ReadToEnd()
            End Using

        Catch ex As Exception
            ' Leaves the function without assigning a result, so the caller receives Nothing.
            Exit Function

        End Try
    End Function
#Enable Warning BC42105 ' Function 'DecryptFile' doesn't return a value on all code paths
#Enable Warning BC42105 ' Function 'DecryptFile' doesn't return a value on all code paths

    ''' <summary>
    ''' Only the Web type can register from here. The form is disabled while the registration UI
    ''' runs, and the button stays disabled once activation covers all years.
    ''' </summary>
    Private Sub OnRegisterClick(sender As Object, e As EventArgs) Handles btn_Reg.Click
        If XBRL.Type = IITEnType.Web Then
            Me.Enabled = False

            Dim ewc As New Microsoft.Web.WebUtil.ClsMain
            ewc.ShowRegister()
            If FormRegistry.SplashForm.isSoftwareActivated() And XBRL.IsActivatedForAllYears Then
                btn_Reg.Enabled = False
            End If
            Me.Enabled = True
            Exit Sub
        End If

        Dim a As DialogResult = MessageBox.Show("Your registration has been expired. Please contact Zentrix support team", "TaxOffice", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Asks where to save, then writes a backup of the current company produced by the remote
    ''' server. Returns True only when bytes were written. It returns False on cancel, on a server
    ''' error, or on an exception.
    ''' </summary>
    Private Function BackupData() As Boolean
        Try
            SessionState.ShowError("Uploading Backup On Zentrix Server...")
            Dim UpdateBackup As New WebControlCS.ClsZip32
            Dim Backupfilepath As String = ""
            Dim ab As System.Windows.Forms.SaveFileDialog
            ab = New SaveFileDialog
            Try
                ab.FileName = "rs.zip"
            Catch ex As Exception
            End Try

            ab.Filter = "Backup File ( " & SessionState.ToStr(cmb_Comp.Text, "") & "*.zip)|" & AppSettings.Current & "_" & CStr(AppSettings.Original).Substring(0) & "*.zip|All Files (*.*)|*.*"
            ' Cancelling the dialog returns False before the wait form is created, so nothing
            ' needs closing.
            If ab.ShowDialog() = DialogResult.Cancel Then
                Return False
            End If

            AppSettings.WaitForm = New frm_wait
            AppSettings.WaitForm.Show()
            ' Processes pending messages so the wait form paints before the blocking backup call.
            Application.DoEvents()
            Backupfilepath = ab.FileName

            Dim logFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            ' The timestamp name in the Documents folder, year-month-day_hour-minute-second, is
            ' used only in the status message. The file itself is written to the path chosen in
            ' the dialog.
            Dim logName As String = Date.Now.ToString("yyyyMMdd_HHmmss")
            logName = Path.Combine(logFolder, logName)
            SessionState.ShowError("Backup started " & logName & ".zip")

            Dim backupBytes As Byte() = _remoteServer.CreateBackup(AppSettings.CompanyName2.ToString(), AppSettings.ConnectionStatus, True, AppSettings.Original)

            ' Success needs both a non-null byte array and a blank ConnectionStatus. Otherwise the
            ' status text is shown as the error.
            If (backupBytes Is Nothing) = False And Trim(AppSettings.ConnectionStatus) = "" Then
                File.WriteAllBytes(Backupfilepath, backupBytes)
                AppSettings.WaitForm.Close()
                Return True
            End If

            AppSettings.WaitForm.Close()
            Dim uu As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Backup Error")
            Return False
        Catch ex As Exception
            ' The wait form may not exist yet, or may already be closed, when the exception
            ' occurs, so it is checked before closing.
            If AppSettings.WaitForm IsNot Nothing AndAlso Not AppSettings.WaitForm.IsDisposed Then
                AppSettings.WaitForm.Close()
            End If
            SessionState.ShowError("Error while Backing up : " & ex.Message)
            Return False
        End Try
    End Function

End Class
