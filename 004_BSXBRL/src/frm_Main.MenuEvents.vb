' Handles main-window menu and timer events that drive remote operations through the _remoteServer
' field and open other forms. RunBackup asks for a target file, shows a wait form, gets backup
' bytes from the server and writes them there. OnConfirmImport runs that backup, opens a
' connection, runs one statement and then opens the year dialog. ReOpenExcel reads a stored file
' from the server, writes it to disk and opens it in an Excel child form. State is shared through
' AppSettings: after each remote call a non-empty LastMessage is treated as failure, and
' InitialiseConn is called before the query methods that use the same ReportSubtitle.
Imports System.IO
Imports RemoteClass
Imports WebControlCS
Imports App
Imports App.ManifestKeyHolder
Imports App.ManifestDataHolder

Partial Public Class frm_Main
    Inherits Form

#Region "Event Create Data"
    ''' <summary>
    ''' Returns a Boolean taken from integer lookups on each exit path; the outer Catch turns any
    ''' exception, including a failed Substring or file write, into an error message and a result.
    ''' </summary>
    Private Function RunBackup() As Boolean
        Try
            SessionState.ShowError(GetString2(348534))
            Dim zipfile As New ClsZip32()
            Dim strfile As String
            Dim SaveFileDialog1 As New SaveFileDialog
            Dim backupfilename As String
            Dim Exportdata() As Byte
            ' Errors from applying the dialog filter are swallowed, so the save dialog still opens
            ' if Apply throws.
            Try
                DialogFilter.Apply(SaveFileDialog1, GetString2(348583))
            Catch ex As Exception
            End Try
            With SaveFileDialog1
                ' The filter text joins the server name (with looked-up fallback text passed to
                ' ToStr), the number format and the part of the date format starting at a
                ' looked-up index. Substring throws ArgumentOutOfRangeException if that index is
                ' past the string's end, which the outer Catch reports.
                .Filter = GetString2(348646) & SessionState.ToStr(AppSettings.ServerName, GetString2(327136)) & _
                        GetString2(59025) & AppSettings.DefaultNumberFormat & GetString2(6934) & _
                        AppSettings.DefaultDateFormat.Substring(GetInt(196628)) & GetString2(348655)
            End With
            Dim res As DialogResult = SaveFileDialog1.ShowDialog
            ' If the dialog returns the looked-up result, the function exits before any wait form
            ' or remote call.
            If res = CType(GetInt(196636), DialogResult) Then
                RunBackup = GetInt(196640) <> 0
                Exit Function
            End If
            AppSettings.WaitForm = New frm_wait
            AppSettings.WaitForm.Show()
            ' DoEvents lets the wait form paint before the blocking remote call below.
            Application.DoEvents()
            strfile = SaveFileDialog1.FileName

            Dim backpath As String = Environment.GetFolderPath(CType(GetInt(196644), Environment.SpecialFolder))
            backupfilename = DateTime.Now.ToString(GetString2(327180))
            ' The special-folder path and the timestamp are joined directly. This name only feeds
            ' the status message; the backup bytes go to strfile, the file chosen in the dialog.
            backupfilename = backpath & backupfilename
            SessionState.ShowError(GetString2(348674) & backupfilename & GetString2(327248))
            Exportdata = _remoteServer.CreateBackup(AppSettings.SessionTimeout.ToString(), AppSettings.LastMessage, GetInt(196648) <> 0, AppSettings.DefaultDateFormat)
            ' "And" evaluates both sides, so LastMessage is checked even when the null test fails;
            ' the bytes are written only when both conditions hold. File.WriteAllBytes replaces an
            ' existing file of the same name.
            If (Exportdata Is Nothing) = (GetInt(196652) <> 0) And StringConverter2.AsString(AppSettings.LastMessage) = "" Then
                File.WriteAllBytes(strfile, Exportdata)
                AppSettings.WaitForm.Close()
                RunBackup = GetInt(196664) <> 0
            Else
                ' The wait form is closed before the message box, so the user sees the server's
                ' LastMessage without the wait form above it.
                AppSettings.WaitForm.Close()
                Dim mb As MsgBoxResult = MsgBox(AppSettings.LastMessage, CType(GetInt(196668), MsgBoxStyle), GetString2(348725))
                RunBackup = GetInt(196672) <> 0
            End If
        Catch ex As Exception
            SessionState.ShowError(GetString2(348756) & ExceptionFormatter.FormatMessage(ex))
            RunBackup = GetInt(196676) <> 0
        End Try
    End Function
#End Region

#Region "Main Menu Event Clickes"
    ''' <summary>
    ''' Parameters here are named e for the sender and f for the event arguments, and the other
    ''' handlers in this class do the same. The whole import runs only if the user's answer matches
    ''' the looked-up DialogResult.
    ''' </summary>
    Private Sub OnConfirmImport(ByVal e As Object, ByVal f As EventArgs)

        If MessageBox.Show(GetString2(348813), GetString2(5520), CType(GetInt(196680), MessageBoxButtons), _
                           CType(GetInt(196684), MessageBoxIcon)) = CType(GetInt(196688), DialogResult) Then
            ' RunBackup reports its own errors and catches its own exceptions, so the steps below
            ' run whatever it returns.
            Dim connect As Boolean = RunBackup()

            ' The connection text is ReportFileName, looked-up text, SessionTimeout and more
            ' looked-up text; this must run before ExecuteNonQueryNew, which uses the same
            ' ReportSubtitle.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, _
                                AppSettings.ReportFileName & GetString2(90135) & AppSettings.SessionTimeout & _
                               GetString2(45517), AppPaths2.GetAppPath(), GetInt(196692))
            ' RowCount is set first because its value is embedded in the statement text built just
            ' below.
            AppSettings.RowCount = GetInt(196696)
            ' Fails when the returned count equals the looked-up value or when LastMessage is
            ' non-empty; "Or" evaluates both sides, and a result CInt cannot convert throws, and
            ' nothing in this handler catches it.
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, _
                                    GetString2(349121) _
                                    & AppSettings.RowCount.ToString() _
                                    & GetString2(12688), AppSettings.LastMessage, _
                                    Nothing)) = GetInt(196700) Or StringConverter2.AsString(AppSettings.LastMessage) <> "" Then
                Dim dr As DialogResult = MessageBox.Show(GetString2(349184) & AppSettings.LastMessage)
                Exit Sub
            Else
                ' On success the confirmation is shown and the year dialog opens no matter which
                ' button the user picks.
                Dim result As DialogResult = MessageBox.Show(GetString2(349259), GetString2(5520), _
                                    CType(GetInt(196712), MessageBoxButtons), CType(GetInt(196716), MessageBoxIcon))
                OpenSelectYearDialog(Nothing, Nothing)
            End If
        End If
    End Sub
    Private Sub OpenUtility(ByVal e As Object, ByVal f As EventArgs)
        ' Opened modeless and not as an MDI child, so each click opens another instance.
        Dim Frm1 As New frm_Utill()
        Frm1.Show()
    End Sub
    Private Sub OpenDefinitions(ByVal e As Object, ByVal f As EventArgs) Handles DefinitionMasterToolStripMenuItem.Click

        Dim def As New frm_Definitions
        ' Made an MDI child of the registered main form, so FormRegistry.MainForm must be set
        ' before this menu is used.
        def.MdiParent = FormRegistry.MainForm
        def.Show()

    End Sub
    Private Sub OpenTagMdi(ByVal e As Object, ByVal f As EventArgs)

        ' Replaces the registered TagMdiForm reference each time, so FormRegistry always points to
        ' the newest instance.
        FormRegistry.TagMdiForm = New frm_TagMdi
        FormRegistry.TagMdiForm.WindowState = CType(GetInt(196720), FormWindowState)
        FormRegistry.TagMdiForm.Show()

    End Sub
    Private Sub OnPlaceholderClick3(ByVal e As Object, ByVal f As EventArgs)

    End Sub
    ''' <summary>
    ''' MCA, ICAI, ICSI and JAVA menu items all pass their sender to LaunchVersionEditor, which
    ''' receives the clicked item.
    ''' </summary>
    Private Sub ForwardEventOne(ByVal e As Object, ByVal f As EventArgs) Handles MCAToolStripMenuItem.Click
        LaunchVersionEditor(e)
    End Sub
    Private Sub ForwardEventTwo(ByVal e As Object, ByVal f As EventArgs) Handles ICAIToolStripMenuItem.Click
        LaunchVersionEditor(e)
    End Sub
    Private Sub ForwardEventThree(ByVal e As Object, ByVal f As EventArgs) Handles ICSIToolStripMenuItem.Click
        LaunchVersionEditor(e)

    End Sub
    Private Sub ForwardEventFour(ByVal e As Object, ByVal f As EventArgs) Handles JAVAToolStripMenuItem.Click
        LaunchVersionEditor(e)
    End Sub

    Private Sub ToggleFlash(ByVal e As Object, ByVal f As EventArgs) Handles Timer1.Tick
        Try
            ' Sets Visible to the same looked-up value on every tick; any exception, such as from
            ' a disposed control, is ignored.
            UpdateFlash1.Visible = GetInt(196724) <> 0
        Catch ex As Exception
        End Try
    End Sub
    Private Sub NoOpClickOne(ByVal e As Object, ByVal f As EventArgs)

    End Sub
#End Region

#Region "Open Excel"
    Public Sub ReOpenExcel()
        Try
            Dim temp As New DataTable()
            ' Open_Time is paired with Close_Time on both the success and the Catch paths.
            SessionState.Open_Time(GetInt(196728), GetInt(196732))
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetAppPath(), GetInt(196736))
            ' GetDataTable fills temp; the file is restored only when the row count equals the
            ' looked-up value, otherwise nothing is opened.
            _remoteServer.GetDataTable(AppSettings.ReportSubtitle, GetString2(321395), AppSettings.LastMessage, temp, GetString2(321615))
            If temp.Rows.Count = GetInt(196740) Then
                SessionState.ToStr(GetString2(321362), GetInt(196744), GetInt(196748))
                Dim drw As DataRow = temp.Rows(GetInt(196752))
                SessionState.ToStr(GetString2(321630), GetInt(196756), GetInt(196760))
                Dim fsBLOBFile As FileStream
                Dim arrImage() As Byte
                ' The file name is the application path, looked-up text, a value from the row and
                ' a looked-up suffix; the FileMode comes from a lookup.
                fsBLOBFile = New FileStream(AppPaths2.GetAppPath() & GetString2(3019) & drw(GetString2(321669)) & GetString2(156087), CType(GetInt(196764), FileMode))
                Try
                    arrImage = CType(drw(GetString2(321684)), Byte())
                    fsBLOBFile.Write(arrImage, GetInt(196768), arrImage.Length)
                Finally
                    fsBLOBFile.Close()
                End Try
                ' The same path written above is Base64-encoded and passed through
                ' RemoveXMLListand before the Excel form receives it.
                Dim filename2 As String = SessionState.RemoveXMLListand(Base64Encoder.Encode(AppPaths2.GetAppPath() & GetString2(3019) & drw(GetString2(321669)) & GetString2(156087)))
                FormRegistry.ExcelForm = New Frm_Excel()
                FormRegistry.ExcelForm.MdiParent = FormRegistry.MainForm
                ' SendOption1 is called before Show, and sendoption after it, with the file name
                ' and a number read from the row; Val gives 0 for text that does not start with a
                ' number.
                FormRegistry.ExcelForm.SendOption1()
                SessionState.ToStr(GetString2(82547), GetInt(196772), GetInt(196776))
                FormRegistry.ExcelForm.Show()
                FormRegistry.ExcelForm.sendoption(filename2, CInt(Val(drw(GetString2(26016)))))
            End If
            SessionState.Close_Time()
        Catch ex As Exception
            SessionState.ShowError(GetString2(349431) & ExceptionFormatter.FormatMessage(ex))
            SessionState.Close_Time()
        End Try
    End Sub
#End Region

    Private Sub NoOpClickTwo(ByVal e As Object, ByVal f As EventArgs)

    End Sub

#Region "Import Previous Year"
    Private Sub OpenImportPreviousYear(ByVal e As Object, ByVal f As EventArgs) Handles ImportDataFromPreviousYearToolStripMenuItem.Click
        ' The previous-year import form opens modally only when the remote connection reports
        ' connected; otherwise a message box explains why.
        If RemoteServerConnection.IsConnected() Then
            Dim dt1 As DataTable = ds_AllTables.Tables(GetInt(196780))
            Dim prevoiusyear As New Frm_ImportPreviousYear
            prevoiusyear.StartPosition = CType(GetInt(196784), FormStartPosition)
            prevoiusyear.Sendoption(dt1)
            Dim dg As DialogResult = prevoiusyear.ShowDialog()
        Else
            Dim mb As DialogResult = MessageBox.Show(GetString2(349460), GetString2(349541), _
                                    CType(GetInt(196788), MessageBoxButtons), CType(GetInt(196792), MessageBoxIcon))
        End If
    End Sub
#End Region

#Region "Timer Function"
    Private Sub OnTimerTick(ByVal e As Object, ByVal f As EventArgs) Handles PyTimer.Tick
        ' Exceptions from any branch are shown through ShowError, and the timer stays disabled if
        ' it was turned off before the failure.
        Try
            If AppSettings.IsRefreshing Then
                If AppSettings.Encoding = GetString2(21567) Or AppSettings.Encoding = GetString2(21578) Then
                    ' The timer is disabled and IsRefreshing cleared before any dialog opens, so
                    ' later ticks cannot start a second pass while the modal form is up.
                    PyTimer.Enabled = GetInt(196812) <> 0
                    AppSettings.IsRefreshing = GetInt(196816) <> 0
                    If RemoteServerConnection.ConnectionStatus() Then
                        Dim dt1 As DataTable = ds_AllTables.Tables(GetInt(196820))
                        Dim prevoiusyear1 As New Frm_ImportPreviousYear
                        prevoiusyear1.Sendoption(dt1)
                        prevoiusyear1.StartPosition = CType(GetInt(196824), FormStartPosition)
                        Dim dr As DialogResult = prevoiusyear1.ShowDialog()
                    Else
                        ' Offline path: only when ExportFormat is 0 is the status checked again
                        ' with a code built from the number format, and ShowPreviousYear runs only
                        ' when all four AppSettings flags are False.
                        If AppSettings.ExportFormat = 0 Then
                            RemoteServerConnection.ConnectionStatus(CodeConverter.ToCode(AppSettings.DefaultNumberFormat))
                            If Not AppSettings.AllowDelete Then
                                If Not AppSettings.AllowInsert Then
                                    If Not AppSettings.ShowRowNumbers Then
                                        If Not AppSettings.ShowGroupHeaders Then
                                            ShowPreviousYear()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            SessionState.ShowError(GetString2(349560) & ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Declares delegate types for parameterless work and for progress reports carrying an integer
    ''' count.
    ''' </summary>
    Public Delegate Sub DoProcess()

    Private Delegate Sub ProgressDelegate(ByVal KbCount As Integer)
    Public Sub AllYearsToolStripMenuItem_Click(ByVal sender As Object, e As EventArgs) Handles AllYearsToolStripMenuItem.Click
        ShowAllYears()
    End Sub

    Public Sub PrevoiusYearToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrevoiusYearToolStripMenuItem.Click
        ShowPreviousYear()
    End Sub
    Private Sub OnShowAllYearsCheck(ByVal e As Object, ByVal f As EventArgs)
        ' The comparison string uses the same key as AppSettings.Encoding's initial value, so all
        ' years are shown unless Encoding has been changed.
        If AppSettings.Encoding = GetString2(75928) Then
            ShowAllYears()
        End If

    End Sub
    Private Sub OpenLastUsedCompany(ByVal e As Object, ByVal f As EventArgs) Handles LastUsedCompany.Click
        Dim frmcom As New Frm_LastUsedCompany
        ' Opened modally with a looked-up start position; the dialog result is stored but not
        ' acted on.
        frmcom.StartPosition = CType(GetInt(196832), FormStartPosition)
        Dim frmlaunch As DialogResult = frmcom.ShowDialog()
    End Sub
End Class
