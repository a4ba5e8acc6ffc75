Imports System.IO
Imports System.Data.OleDb
Imports System.DirectoryServices
Imports System.Xml.XPath
Imports WebControlCS
Imports RemoteClass
Imports CefSharp
Imports CefSharp.WinForms
Imports App


Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a one-line progress message and hands it, with a scaled count, to SessionState.ToStr.
    ''' The message has six parts in this order: _releaseVersion, a stored text, the scaled count, a
    ''' second stored text, _progressStep, and a closing text. This method only reads _progressStep
    ''' and never changes it. _releaseVersion is one of the fields the file-validation handler sets.
    ''' </summary>
    Private Sub ReportProgress(onebytegot As Integer)
        ' Reports only while the scaled count is still below _progressStep. VB's \ operator is
        ' integer division and discards the remainder; for example, 7 \ 2 is 3. A call whose
        ' quotient has reached or passed _progressStep therefore does nothing.
        If _progressStep > onebytegot \ ManifestKeyHolder.GetInt(187640) Then

            ' The displayed count uses its own stored divisor. It is computed separately from the
            ' divisor in the test above, so the two are not assumed to be the same.
            Dim temp As Integer = onebytegot \ ManifestKeyHolder.GetInt(187644)
            ' New String(n - 1) {} makes an array of n slots, numbered 0 to n - 1. Every slot
            ' index stored below must be less than n, or the assignment throws
            ' IndexOutOfRangeException.
            Dim progressParts As String() = New String(ManifestKeyHolder.GetInt(187648) - 1) {}
            ' Each slot position comes from a stored key, so the keys set the order of the text.
            ' If two keys were equal, the later part would overwrite the earlier one.
            progressParts(ManifestKeyHolder.GetInt(187652)) = _releaseVersion
            progressParts(ManifestKeyHolder.GetInt(187656)) = ManifestDataHolder.GetString2(326162)
            progressParts(ManifestKeyHolder.GetInt(187660)) = IndexBoxer.FormatValue(temp)
            progressParts(ManifestKeyHolder.GetInt(187664)) = ManifestDataHolder.GetString2(326169)
            progressParts(ManifestKeyHolder.GetInt(187668)) = IndexFormatter.ToText(_progressStep)
            progressParts(ManifestKeyHolder.GetInt(187672)) = ManifestDataHolder.GetString2(326178)
            ' The joined text and the same whole-number count go to SessionState.ToStr together.
            ' The text and any count shown beside it therefore always agree.
            SessionState.ToStr(ArrayJoiner.JoinValues(progressParts), temp)
        End If
    End Sub

    ''' <summary>
    ''' Handles the file-validation menu item in two main branches, chosen by a numeric reading of
    ''' AppSettings.DefaultDateFormat. The first branch either sets update names or runs the update
    ''' chain, then starts the program named by _companyName2 and resets IsLocked. The second branch
    ''' starts a separately named program. In both branches a program is started only when no
    ''' process with that name is running.
    ''' </summary>
    Public Sub FileValidationUtilityToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileValidationUtilityToolStripMenuItem.Click
        Try
            Try
                ' Sets the current directory to the startup folder first, so relative paths used
                ' later resolve from there. If this step fails, the error is ignored and the rest
                ' of the handler still runs.
                CurrentDirectorySetter.SetDirectory(AppPaths2.StartupPath())
            Catch ex As Exception
            End Try

            ' DefaultDateFormat is turned into a number and compared with a stored constant. When
            ' it is below that constant, the handler moves on to the string comparison in the
            ' ElseIf branch.
            If NumberConverter.Format(AppSettings.DefaultDateFormat) >= ManifestKeyHolder.GetConstant(187676) Then
                ' VB's Or and And do not short-circuit, so all four comparisons are evaluated. The
                ' grouping is (RowCount matches either key) And (DefaultDateFormat matches either
                ' stored string). Both halves must hold for the message and the name setup to run.
                If (AppSettings.RowCount = ManifestKeyHolder.GetInt(187684) Or AppSettings.RowCount = ManifestKeyHolder.GetInt(187688)) _
                   And (App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(117699), ManifestKeyHolder.GetInt(187692) <> 0) = ManifestKeyHolder.GetInt(187696) _
                   Or App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(117708), ManifestKeyHolder.GetInt(187700) <> 0) = ManifestKeyHolder.GetInt(187704)) Then
                    ' The dialog result is never checked. The three fields below are set whichever
                    ' button the user presses.
                    Dim dresult As DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(326283), ManifestDataHolder.GetString2(5520), CType(ManifestKeyHolder.GetInt(187708), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(187712), MessageBoxIcon))
                    ' These fields are shared with other methods. _releaseVersion starts
                    ' ReportProgress's message. _reportingPeriod is passed to downlodeClient and
                    ' is part of the update zip path. _companyName2 names both the program file
                    ' and the process that is looked up later.
                    _releaseVersion = ManifestDataHolder.GetString2(326561)
                    _companyName2 = ManifestDataHolder.GetString2(326628)
                    _reportingPeriod = ManifestDataHolder.GetString2(326669)
                ElseIf AppSettings.RowCount = ManifestKeyHolder.GetInt(187716) Then

                    ' The order matters: DownloadArchive runs first, and ReadUpdateManifest is
                    ' checked only after it returns. A False result skips only
                    ' DownloadAndExtractUpdate. The company check and the launch test below still
                    ' run.
                    DownloadArchive()
                    If ReadUpdateManifest() Then
                        DownloadAndExtractUpdate()
                    End If
                    ' LoadCompanyXml runs only when _companyName2 still compares equal to the
                    ' empty string at this point. The launch path and the process lookup below are
                    ' both built from _companyName2.
                    If App.StringComparer.CompareString(_companyName2, "", ManifestKeyHolder.GetInt(187720) <> 0) = 0 Then

                        LoadCompanyXml()

                    End If

                End If

                ' The program path is made from four parts: the startup folder, a stored folder
                ' text, _companyName2 and a stored suffix. AndAlso short-circuits, so IsLocked is
                ' read only when that file exists. A locked state blocks the launch.
                If FileChecker.Exists(FilterBuilder2.Build(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(3019), _companyName2, ManifestDataHolder.GetString2(325461))) AndAlso Not AppSettings.IsLocked Then

                    ' Starts the program only when no running process has the name in
                    ' _companyName2. This prevents a second copy from running.
                    If RunningProcessFinder.GetProcesses(_companyName2).Length = 0 Then


                        ' The start info uses the same path that was tested above. The window
                        ' style comes from a stored key, and the returned Process is not kept.
                        Dim pinfo As ProcessStartInfo = StartInfoFactory.CreateStartInfo(FilterBuilder2.Build(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(3019), _companyName2, ManifestDataHolder.GetString2(325461)))
                        WindowStyleSetter.SetWindowStyle(pinfo, CType(ManifestKeyHolder.GetInt(187724), ProcessWindowStyle))
                        Dim p As Process = ProcessLauncher.Start(pinfo)


                    End If
                End If
                ' Runs after either outcome of the first branch. IsLocked is overwritten from a
                ' stored key whether or not anything was launched. The Catch below sets it from a
                ' different key, so even a failing call leaves IsLocked with a set value.
                AppSettings.IsLocked = ManifestKeyHolder.GetInt(187728) <> 0

            ElseIf App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(187732) <> 0) = 0 Then
                ' The second branch starts another stored program from the startup folder. Its
                ' path is built from two parts instead of four, and it is started only if no
                ' process with its stored name is running.
                If RunningProcessFinder.GetProcesses(ManifestDataHolder.GetString2(326690)).Length = 0 Then
                    Dim pinfo As ProcessStartInfo = StartInfoFactory.CreateStartInfo(FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(326707)))
                    WindowStyleSetter.SetWindowStyle(pinfo, CType(ManifestKeyHolder.GetInt(187736), ProcessWindowStyle))
                    Dim p As Process = ProcessLauncher.Start(pinfo)
                End If
            End If
        Catch ex As Exception
            AppSettings.IsLocked = ManifestKeyHolder.GetInt(187740) <> 0
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the update archive named by _reportingPeriod and waits for it to finish. It then
    ''' extracts the archive into the startup folder, restarts the _companyName2 program if it is
    ''' not running, and resets the session. Any failure from the reset steps up to the
    ''' SessionState.Reset call is shown through ShowError instead of being thrown to the caller.
    ''' </summary>
    Private Sub DownloadAndExtractUpdate()
        Try
            ' Both download fields are reset from stored keys before downlodeClient starts. This
            ' keeps a finished flag from an earlier download from ending the wait below at once.
            _downloadComplete = ManifestKeyHolder.GetInt(187744) <> 0
            _downloadProgress = ManifestKeyHolder.GetInt(187748)
            downlodeClient(_reportingPeriod, "")
            ' The loop ends only when _downloadComplete becomes True, and this method never sets
            ' it. downlodeClient, or a handler it triggers, must set the flag, or the loop keeps
            ' running. DoEvents keeps the form responsive and lets those completion events run on
            ' the UI thread.
            Do While Not _downloadComplete
                PendingEventsProcessor.DoEvents()
            Loop
            ' The archive path is the startup folder, the same stored folder text used for program
            ' paths, and _reportingPeriod. Every file is extracted into the startup folder. A
            ' stored key, cast to Ionic's ExtractExistingFileAction, decides how files that
            ' already exist are handled.
            Dim updateZip As Ionic.Zip.ZipFile = ZipFileOpener.ReadZip(FilterBuilder3.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(3019), _reportingPeriod))
            ZipExtractor.ExtractAll(updateZip, AppPaths2.StartupPath(), CType(ManifestKeyHolder.GetInt(187752), Ionic.Zip.ExtractExistingFileAction))
            ' Releases the zip only after ExtractAll has returned. If extraction throws, the outer
            ' Catch handles the error and this line is skipped.
            ZipReleaser.Release(updateZip)
            If RunningProcessFinder.GetProcesses(_companyName2).Length = 0 Then
                Dim pinfo As ProcessStartInfo = StartInfoFactory.CreateStartInfo(FilterBuilder2.Build(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(3019), _companyName2, ManifestDataHolder.GetString2(325461)))
                WindowStyleSetter.SetWindowStyle(pinfo, CType(ManifestKeyHolder.GetInt(187756), ProcessWindowStyle))
                Dim p As Process = ProcessLauncher.Start(pinfo)
            End If
            ' The session is reset after the possible relaunch. Any error from here on is caught
            ' inside this method.
            SessionState.Reset()
            Try
                ' Copies only when the destination file already exists; the overwrite flag comes
                ' from a stored key. Errors from this copy are ignored, so they never reach the
                ' outer error message.
                If FileChecker.Exists(FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(325298))) Then
                    FileCopier.CopyFile(FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(325239)), FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(325298)), ManifestKeyHolder.GetInt(187760) <> 0)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Shows a stored prefix followed by the exception message. Nothing is thrown back to
            ' the file-validation handler.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(326734), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' In demo mode this handler only shows a message. Otherwise it keeps a single backup window:
    ''' it creates one when none exists or the last one is disposed, and shows it modally through
    ''' DialogRunner. If a live window already exists, it is focused instead.
    ''' </summary>
    Public Sub BackupAndRestoreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BackupAndRestoreToolStripMenuItem.Click

        If RemoteClass.XBRL.IsDemo Then
            Dim xdg As MsgBoxResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(326785), CType(ManifestKeyHolder.GetInt(187764), MsgBoxStyle), Nothing)
        Else
            Try
                ' Both creation branches do the same thing. One covers the first use; the other
                ' covers a window that was closed and disposed but is still referenced in
                ' FormRegistry.
                If FormRegistry.CompanyBackupForm Is Nothing Then
                    FormRegistry.CompanyBackupForm = New frm_CompBackup
                    Dim aye As DialogResult = DialogRunner.Run(FormRegistry.CompanyBackupForm)
                ElseIf FormOpenChecker.IsDisposed(FormRegistry.CompanyBackupForm) Then
                    FormRegistry.CompanyBackupForm = New frm_CompBackup
                    Dim aye As DialogResult = DialogRunner.Run(FormRegistry.CompanyBackupForm)

                Else
                    ' A live window is not recreated; it only receives focus. Exceptions anywhere
                    ' in this handler are caught and produce no message.
                    Dim fg As Boolean = ControlFocuser.Focus(FormRegistry.CompanyBackupForm)
                End If

            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Backs up the current company data. If XBRL.Type matches a stored key, the data is sent to
    ''' the remote server. Otherwise the data is copied into a dated staging folder, zipped and
    ''' copied to a backup file. An empty procesfolder marks an interactive run, which ends with a
    ''' message box. A non-empty value changes the file-name order and suppresses that box.
    ''' </summary>
    Private Sub ProcessBackup(Optional procesfolder As String = "")

        Try
            ' The remote branch passes the session timeout, server name, date format, footer text
            ' and last folder path to WriteToBackUpServer, along with procesfolder. No local files
            ' are written in this branch.
            If XBRL.Type = ManifestKeyHolder.GetInt(187768) Then
                SessionState.ShowError(ManifestDataHolder.GetString2(326860))
                Dim backupResult As Object = _remoteServer.WriteToBackUpServer(IndexBoxer.FormatValue(AppSettings.SessionTimeout), TextConverter.Normalize(StringConverter2.AsString(AppSettings.ServerName)), TextConverter.Normalize(AppSettings.DefaultDateFormat), TextConverter.Normalize(TextNormalizer.Normalize(AppSettings.FooterText)), TextConverter.Normalize(AppSettings.LastFolderPath), procesfolder)

                SessionState.ShowError(ManifestDataHolder.GetString2(326919))
                ' The completion box appears only when procesfolder is empty. Non-interactive
                ' callers get only the status lines.
                If App.StringComparer.CompareString(procesfolder, "", ManifestKeyHolder.GetInt(187772) <> 0) = 0 Then
                    Dim Result As DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(326986), ManifestDataHolder.GetString2(327055), CType(ManifestKeyHolder.GetInt(187776), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(187780), MessageBoxIcon))

                End If

            Else

                SessionState.ShowError(ManifestDataHolder.GetString2(327078))
                Dim zip32 = New ClsZip32
                Dim currentDate As Date
                Dim ExctFileName As String = ""
                ' RowPadding, read as a Double and compared with a stored constant, picks the
                ' destination folder. On a match the backup goes to LastFolderPath; otherwise it
                ' goes to a backup folder under the startup folder.
                If DoubleConverter.ToDouble(AppSettings.RowPadding) = ManifestKeyHolder.GetConstant(187784) Then

                    ' Both name layouts use nine parts. With an empty procesfolder the order is
                    ' folder, text, date, separator, server name, timeout, separator,
                    ' DefaultDateFormat and extension. With a non-empty procesfolder,
                    ' DefaultDateFormat comes before the server name and timeout, and a different
                    ' text follows the date.
                    If App.StringComparer.CompareString(procesfolder, "", ManifestKeyHolder.GetInt(187792) <> 0) = 0 Then
                        Dim nameParts As String() = New String(ManifestKeyHolder.GetInt(187796) - 1) {}
                        nameParts(ManifestKeyHolder.GetInt(187800)) = AppSettings.LastFolderPath
                        nameParts(ManifestKeyHolder.GetInt(187804)) = ManifestDataHolder.GetString2(3019)
                        ' The date is read again right before it is formatted. Here and in the
                        ' later layouts it is formatted with the same stored pattern.
                        currentDate = DateTimeProvider.Today()
                        nameParts(ManifestKeyHolder.GetInt(187808)) = DateTextFormatter.Format(currentDate, ManifestDataHolder.GetString2(327119))
                        nameParts(ManifestKeyHolder.GetInt(187812)) = ManifestDataHolder.GetString2(59025)
                        nameParts(ManifestKeyHolder.GetInt(187816)) = SessionState.ToStr(StringConverter2.AsString(AppSettings.ServerName), ManifestDataHolder.GetString2(327136))
                        nameParts(ManifestKeyHolder.GetInt(187820)) = IndexFormatter.ToText(AppSettings.SessionTimeout)
                        nameParts(ManifestKeyHolder.GetInt(187824)) = ManifestDataHolder.GetString2(59025)
                        nameParts(ManifestKeyHolder.GetInt(187828)) = AppSettings.DefaultDateFormat
                        nameParts(ManifestKeyHolder.GetInt(187832)) = ManifestDataHolder.GetString2(275297)
                        ExctFileName = ArrayJoiner.JoinValues(nameParts)
                    Else
                        Dim nameParts As String() = New String(ManifestKeyHolder.GetInt(187836) - 1) {}
                        nameParts(ManifestKeyHolder.GetInt(187840)) = AppSettings.LastFolderPath
                        nameParts(ManifestKeyHolder.GetInt(187844)) = ManifestDataHolder.GetString2(3019)
                        currentDate = DateTimeProvider.Today()
                        nameParts(ManifestKeyHolder.GetInt(187848)) = DateTextFormatter.Format(currentDate, ManifestDataHolder.GetString2(327119))
                        nameParts(ManifestKeyHolder.GetInt(187852)) = ManifestDataHolder.GetString2(327149)
                        nameParts(ManifestKeyHolder.GetInt(187856)) = AppSettings.DefaultDateFormat
                        nameParts(ManifestKeyHolder.GetInt(187860)) = ManifestDataHolder.GetString2(59025)
                        nameParts(ManifestKeyHolder.GetInt(187864)) = SessionState.ToStr(StringConverter2.AsString(AppSettings.ServerName), ManifestDataHolder.GetString2(327136))
                        nameParts(ManifestKeyHolder.GetInt(187868)) = IndexFormatter.ToText(AppSettings.SessionTimeout)
                        nameParts(ManifestKeyHolder.GetInt(187872)) = ManifestDataHolder.GetString2(275297)
                        ExctFileName = ArrayJoiner.JoinValues(nameParts)

                    End If
                    ' Deletes any file with the same name now, so the zip copied to this name
                    ' later creates a new file rather than landing on an old one.
                    If FileChecker.Exists(ExctFileName) Then
                        FileDeleter.Delete(ExctFileName)
                    End If

                Else
                    ' This folder is under the startup folder, and its stored name is the same one
                    ' used for the staging subfolder and the zip step below. It is created when
                    ' missing.
                    Dim backupFolder As String = FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(277948))
                    If Not PathExistenceChecker.DirectoryExists(backupFolder) Then
                        Dim createdFolder As DirectoryInfo = DirectoryLocator.Create(backupFolder)
                    End If
                    ' The same two nine-part layouts as in the LastFolderPath branch, but starting
                    ' from the startup folder and a different stored text.
                    If App.StringComparer.CompareString(procesfolder, "", ManifestKeyHolder.GetInt(187876) <> 0) = 0 Then
                        Dim nameParts As String() = New String(ManifestKeyHolder.GetInt(187880) - 1) {}
                        nameParts(ManifestKeyHolder.GetInt(187884)) = AppPaths2.StartupPath()
                        nameParts(ManifestKeyHolder.GetInt(187888)) = ManifestDataHolder.GetString2(290399)
                        currentDate = DateTimeProvider.Today()
                        nameParts(ManifestKeyHolder.GetInt(187892)) = DateTextFormatter.Format(currentDate, ManifestDataHolder.GetString2(327119))
                        nameParts(ManifestKeyHolder.GetInt(187896)) = ManifestDataHolder.GetString2(59025)
                        nameParts(ManifestKeyHolder.GetInt(187900)) = SessionState.ToStr(StringConverter2.AsString(AppSettings.ServerName), ManifestDataHolder.GetString2(327136))
                        nameParts(ManifestKeyHolder.GetInt(187904)) = IndexFormatter.ToText(AppSettings.SessionTimeout)
                        nameParts(ManifestKeyHolder.GetInt(187908)) = ManifestDataHolder.GetString2(59025)
                        nameParts(ManifestKeyHolder.GetInt(187912)) = AppSettings.DefaultDateFormat
                        nameParts(ManifestKeyHolder.GetInt(187916)) = ManifestDataHolder.GetString2(275297)
                        ExctFileName = ArrayJoiner.JoinValues(nameParts)
                    Else
                        Dim nameParts As String() = New String(ManifestKeyHolder.GetInt(187920) - 1) {}
                        nameParts(ManifestKeyHolder.GetInt(187924)) = AppPaths2.StartupPath()
                        nameParts(ManifestKeyHolder.GetInt(187928)) = ManifestDataHolder.GetString2(290399)
                        currentDate = DateTimeProvider.Today()
                        nameParts(ManifestKeyHolder.GetInt(187932)) = DateTextFormatter.Format(currentDate, ManifestDataHolder.GetString2(327119))
                        nameParts(ManifestKeyHolder.GetInt(187936)) = ManifestDataHolder.GetString2(327149)
                        nameParts(ManifestKeyHolder.GetInt(187940)) = AppSettings.DefaultDateFormat
                        nameParts(ManifestKeyHolder.GetInt(187944)) = ManifestDataHolder.GetString2(59025)
                        nameParts(ManifestKeyHolder.GetInt(187948)) = SessionState.ToStr(StringConverter2.AsString(AppSettings.ServerName), ManifestDataHolder.GetString2(327136))
                        nameParts(ManifestKeyHolder.GetInt(187952)) = IndexFormatter.ToText(AppSettings.SessionTimeout)
                        nameParts(ManifestKeyHolder.GetInt(187956)) = ManifestDataHolder.GetString2(275297)
                        ExctFileName = ArrayJoiner.JoinValues(nameParts)
                    End If
                    If FileChecker.Exists(ExctFileName) Then
                        FileDeleter.Delete(ExctFileName)
                    End If

                End If

                ' Holds the final backup file name for the zip copy and status messages below. It
                ' is held as an Object, so it is converted back with StringConverter.ToText each
                ' time it is used.
                Dim backupTarget As Object = ExctFileName

                Dim headerPath As String
                ' The staging folder is a special folder, chosen by a stored key, combined with
                ' today's date in another stored format. Everything that goes into the zip is
                ' collected there.
                Dim commonDataPath As String = SpecialFolderResolver.GetFolderPath(CType(ManifestKeyHolder.GetInt(187960), Environment.SpecialFolder))
                currentDate = DateTimeProvider.Today()
                headerPath = DateTextFormatter.Format(currentDate, ManifestDataHolder.GetString2(327180))
                headerPath = FilterBuilder.BuildFilter(commonDataPath, headerPath)

                SessionState.ShowError(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(327199), headerPath, ManifestDataHolder.GetString2(327248)))

                Try
                    ' The staging folder is always rebuilt empty, together with a subfolder. An
                    ' existing one is deleted first (the delete flag comes from a stored key), so
                    ' leftovers from an earlier run that used the same path do not end up in the
                    ' zip.
                    If Not PathExistenceChecker.DirectoryExists(headerPath) Then

                        Dim headerDir As DirectoryInfo = DirectoryLocator.Create(headerPath)
                        Dim headerSubDir As DirectoryInfo = DirectoryLocator.Create(FilterBuilder.BuildFilter(headerPath, ManifestDataHolder.GetString2(277948)))
                    Else
                        DirectoryDeleter.DeleteDirectory(headerPath, ManifestKeyHolder.GetInt(187964) <> 0)
                        Dim headerDir As DirectoryInfo = DirectoryLocator.Create(headerPath)
                        Dim headerSubDir As DirectoryInfo = DirectoryLocator.Create(FilterBuilder.BuildFilter(headerPath, ManifestDataHolder.GetString2(277948)))
                    End If


                    SessionState.ShowError(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(327257), headerPath, ManifestDataHolder.GetString2(327296)))

                    ' This table receives the rows read by the stored query. Those rows list the
                    ' extra files to copy alongside the database.
                    Dim mydata As DataTable = DataTableFactory.CreateTable()

                    ' strYrId, the normalized date-format setting, names the per-year database
                    ' folder. It is also appended to every copied file name.
                    Dim strYrId As String = TextConverter.Normalize(AppSettings.DefaultDateFormat)
                    Dim databaseParts As String() = New String(ManifestKeyHolder.GetInt(187968) - 1) {}
                    databaseParts(ManifestKeyHolder.GetInt(187972)) = AppPaths2.StartupPath()
                    databaseParts(ManifestKeyHolder.GetInt(187976)) = ManifestDataHolder.GetString2(58025)
                    databaseParts(ManifestKeyHolder.GetInt(187980)) = TextConverter.Normalize(strYrId)
                    databaseParts(ManifestKeyHolder.GetInt(187984)) = ManifestDataHolder.GetString2(327319)
                    databaseParts(ManifestKeyHolder.GetInt(187988)) = IndexFormatter.ToText(AppSettings.SessionTimeout)
                    databaseParts(ManifestKeyHolder.GetInt(187992)) = ManifestDataHolder.GetString2(45517)
                    ' The database file's path is the startup folder, a stored text, strYrId,
                    ' another text, the session timeout and an extension. When that file is
                    ' missing, the row-driven copies and the database copy are both skipped.
                    If FileChecker.Exists(ArrayJoiner.JoinValues(databaseParts)) Then

                        ' The connection string has the same path parts as the database path, with
                        ' one stored leading part added. It therefore opens the file whose
                        ' existence was just checked.
                        Dim connectionParts As String() = New String(ManifestKeyHolder.GetInt(187996) - 1) {}
                        connectionParts(ManifestKeyHolder.GetInt(188000)) = ManifestDataHolder.GetString2(57823)
                        connectionParts(ManifestKeyHolder.GetInt(188004)) = AppPaths2.StartupPath()
                        connectionParts(ManifestKeyHolder.GetInt(188008)) = ManifestDataHolder.GetString2(58025)
                        connectionParts(ManifestKeyHolder.GetInt(188012)) = TextConverter.Normalize(strYrId)
                        connectionParts(ManifestKeyHolder.GetInt(188016)) = ManifestDataHolder.GetString2(327319)
                        connectionParts(ManifestKeyHolder.GetInt(188020)) = IndexFormatter.ToText(AppSettings.SessionTimeout)
                        connectionParts(ManifestKeyHolder.GetInt(188024)) = ManifestDataHolder.GetString2(45517)
                        Dim myConnection As OleDbConnection = OleDbConnectionFactory.Create(ArrayJoiner.JoinValues(connectionParts))
                        Dim filledRows As Integer = AdapterFiller.Fill(OleDbAdapterFactory.CreateAdapter(ManifestDataHolder.GetString2(327332), myConnection), mydata)

                        ' For each row, the source file is a fixed prefix, the row's value in a
                        ' stored column, and an extension. A row whose file does not exist is
                        ' skipped. Otherwise the file is copied into staging under the same column
                        ' value, with strYrId and a different extension added.
                        For Each itemRow As DataRow In RowCollectionProvider.GetRows(mydata)
                            Dim sourceParts As String() = New String(ManifestKeyHolder.GetInt(188028) - 1) {}
                            sourceParts(ManifestKeyHolder.GetInt(188032)) = AppPaths2.StartupPath()
                            sourceParts(ManifestKeyHolder.GetInt(188036)) = ManifestDataHolder.GetString2(58025)
                            sourceParts(ManifestKeyHolder.GetInt(188040)) = TextConverter.Normalize(strYrId)
                            sourceParts(ManifestKeyHolder.GetInt(188044)) = ManifestDataHolder.GetString2(148745)
                            sourceParts(ManifestKeyHolder.GetInt(188048)) = IndexFormatter.ToText(AppSettings.SessionTimeout)
                            sourceParts(ManifestKeyHolder.GetInt(188052)) = ManifestDataHolder.GetString2(59025)
                            If FileChecker.Exists(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ArrayJoiner.JoinValues(sourceParts), RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016))), ManifestDataHolder.GetString2(45517)))) Then
                                Dim copyParts As String() = New String(ManifestKeyHolder.GetInt(188056) - 1) {}
                                copyParts(ManifestKeyHolder.GetInt(188060)) = AppPaths2.StartupPath()
                                copyParts(ManifestKeyHolder.GetInt(188064)) = ManifestDataHolder.GetString2(58025)
                                copyParts(ManifestKeyHolder.GetInt(188068)) = TextConverter.Normalize(strYrId)
                                copyParts(ManifestKeyHolder.GetInt(188072)) = ManifestDataHolder.GetString2(148745)
                                copyParts(ManifestKeyHolder.GetInt(188076)) = IndexFormatter.ToText(AppSettings.SessionTimeout)
                                copyParts(ManifestKeyHolder.GetInt(188080)) = ManifestDataHolder.GetString2(59025)
                                BackupFileCopier.CopyFile(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ArrayJoiner.JoinValues(copyParts), RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016))), ManifestDataHolder.GetString2(45517))), StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(FilterBuilder2.Build(headerPath, ManifestDataHolder.GetString2(327417), IndexFormatter.ToText(AppSettings.SessionTimeout), ManifestDataHolder.GetString2(59025)), RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016))), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(327428), TextConverter.Normalize(strYrId), ManifestDataHolder.GetString2(43345)))))
                            End If
                        Next

                        ' Copies the database file itself into staging. Its new name gets the same
                        ' strYrId suffix and extension as the row files.
                        Dim databaseFileParts As String() = New String(ManifestKeyHolder.GetInt(188084) - 1) {}
                        databaseFileParts(ManifestKeyHolder.GetInt(188088)) = AppPaths2.StartupPath()
                        databaseFileParts(ManifestKeyHolder.GetInt(188092)) = ManifestDataHolder.GetString2(58025)
                        databaseFileParts(ManifestKeyHolder.GetInt(188096)) = TextConverter.Normalize(strYrId)
                        databaseFileParts(ManifestKeyHolder.GetInt(188100)) = ManifestDataHolder.GetString2(327319)
                        databaseFileParts(ManifestKeyHolder.GetInt(188104)) = IndexFormatter.ToText(AppSettings.SessionTimeout)
                        databaseFileParts(ManifestKeyHolder.GetInt(188108)) = ManifestDataHolder.GetString2(45517)
                        Dim BackupFilePath As String = ArrayJoiner.JoinValues(databaseFileParts)
                        Dim targetParts As String() = New String(ManifestKeyHolder.GetInt(188112) - 1) {}
                        targetParts(ManifestKeyHolder.GetInt(188116)) = headerPath
                        targetParts(ManifestKeyHolder.GetInt(188120)) = ManifestDataHolder.GetString2(98329)
                        targetParts(ManifestKeyHolder.GetInt(188124)) = IndexFormatter.ToText(AppSettings.SessionTimeout)
                        targetParts(ManifestKeyHolder.GetInt(188128)) = ManifestDataHolder.GetString2(327428)
                        targetParts(ManifestKeyHolder.GetInt(188132)) = TextConverter.Normalize(strYrId)
                        targetParts(ManifestKeyHolder.GetInt(188136)) = ManifestDataHolder.GetString2(43345)
                        BackupFileCopier.CopyFile(BackupFilePath, ArrayJoiner.JoinValues(targetParts))
                    End If

                    ' This copy runs even when the database file is missing. It has no existence
                    ' check, so a missing source ends in the Catch below before anything is
                    ' zipped.
                    BackupFileCopier.CopyFile(FilterBuilder2.Build(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(108621), IndexFormatter.ToText(AppSettings.SessionTimeout), ManifestDataHolder.GetString2(45517)), FilterBuilder2.Build(headerPath, ManifestDataHolder.GetString2(98329), IndexFormatter.ToText(AppSettings.SessionTimeout), ManifestDataHolder.GetString2(45517)))
                    ' Two optional files, with different stored extensions, are copied under fixed
                    ' names when present. When they are missing, nothing happens.
                    If FileChecker.Exists(FilterBuilder2.Build(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(287993), IndexFormatter.ToText(AppSettings.SessionTimeout), ManifestDataHolder.GetString2(288018))) Then
                        BackupFileCopier.CopyFile(FilterBuilder2.Build(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(287993), IndexFormatter.ToText(AppSettings.SessionTimeout), ManifestDataHolder.GetString2(288018)), FilterBuilder.BuildFilter(headerPath, ManifestDataHolder.GetString2(327439)))
                    End If
                    If FileChecker.Exists(FilterBuilder2.Build(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(287993), IndexFormatter.ToText(AppSettings.SessionTimeout), ManifestDataHolder.GetString2(288076))) Then
                        BackupFileCopier.CopyFile(FilterBuilder2.Build(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(287993), IndexFormatter.ToText(AppSettings.SessionTimeout), ManifestDataHolder.GetString2(288076)), FilterBuilder.BuildFilter(headerPath, ManifestDataHolder.GetString2(327468)))
                    End If

                    ' Writes ExportReport's text file into staging. It must run before the zip
                    ' step, or the file would not be in the backup.
                    ExportReport(headerPath)

                    ' Both branches do the same work. They zip staging into a temporary file in
                    ' the startup folder, copy it to backupTarget, then delete the temporary zip.
                    ' The Else branch first creates the backup folder, which the zip step then
                    ' finds present.
                    If PathExistenceChecker.DirectoryExists(FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(277948))) Then

                        SessionState.ZipFolder(headerPath, FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(327501)))

                        SessionState.ShowError(ManifestDataHolder.GetString2(327538))
                        ' The copy goes to backupTarget, which was cleared earlier. The temporary
                        ' zip is deleted only after this copy succeeds.
                        BackupFileCopier.CopyFile(FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(327501)), StringConverter.ToText(backupTarget))

                        SessionState.ShowError(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(327589), backupTarget), ManifestDataHolder.GetString2(327652))))
                        FileDeleter.Delete(FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(327501)))
                        SessionState.ShowError(ManifestDataHolder.GetString2(327673))

                    Else

                        Dim createdFolder As DirectoryInfo = DirectoryLocator.Create(FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(277948)))

                        SessionState.ZipFolder(headerPath, FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(327501)))

                        SessionState.ShowError(ManifestDataHolder.GetString2(327740))
                        BackupFileCopier.CopyFile(FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(327501)), StringConverter.ToText(backupTarget))

                        SessionState.ShowError(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(327589), backupTarget), ManifestDataHolder.GetString2(327652))))
                        FileDeleter.Delete(FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(327501)))
                        SessionState.ShowError(ManifestDataHolder.GetString2(327673))
                    End If

                    Try
                        ' Removes the staging folder. A failure here is ignored, so a file that
                        ' cannot be deleted does not turn a finished backup into an error.
                        DirectoryDeleter.DeleteDirectory(headerPath, ManifestKeyHolder.GetInt(188140) <> 0)
                    Catch ex As Exception
                    End Try

                    ' The status line always reports completion. The message box with the same
                    ' text appears only for interactive runs, when procesfolder is empty.
                    SessionState.ShowError(ManifestDataHolder.GetString2(326986))
                    If App.StringComparer.CompareString(procesfolder, "", ManifestKeyHolder.GetInt(188144) <> 0) = 0 Then
                        Dim result As DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(326986), ManifestDataHolder.GetString2(327055), CType(ManifestKeyHolder.GetInt(188148), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(188152), MessageBoxIcon))

                    End If

                Catch ex As Exception
                    ' The inner Catch covers everything from creating the staging folder to the
                    ' final message. It logs a stored prefix with the exception message and also
                    ' shows the message to the user.
                    SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(327793), ExceptionFormatter.FormatMessage(ex)))
                    Dim dr As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))
                End Try

            End If
        Catch ex As Exception

            ' The outer Catch covers the remote branch, building the backup name and deleting old
            ' files. It reports errors the same way as the inner Catch, with its own prefix.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(327834), ExceptionFormatter.FormatMessage(ex)))
            Dim dr As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))

        End Try
    End Sub

    ''' <summary>
    ''' Queries the remote data source and writes a single summary line into the given staging
    ''' folder. The line holds three column values, each followed by a separator. ProcessBackup
    ''' calls this before zipping, and any error is only logged, so a backup still goes ahead
    ''' without this file.
    ''' </summary>
    Private Sub ExportReport(ByVal pasExtfname As String)
        Dim strSqlexct As String
        Dim mydata As DataSet = DataSetFactory.Create()

        ' The connection is set up before the Try, using ReportSubtitle and a connection string
        ' built from stored text and the startup folder. An error from this call is not caught
        ' here; it reaches ProcessBackup's inner Catch.
        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(57823), AppPaths2.StartupPath(), ManifestDataHolder.GetString2(108691)), AppPaths2.StartupPath(), ManifestKeyHolder.GetInt(188156))
        Try

            ' The query is stored SQL text with the session timeout added as text, so each session
            ' reads its own rows.
            strSqlexct = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(327871), IndexFormatter.ToText(AppSettings.SessionTimeout))
            mydata = DataSetFactory.Create()
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, strSqlexct, AppSettings.LastMessage, mydata, ManifestDataHolder.GetString2(115760))

            ' The line is written only when the chosen table has more rows than a stored
            ' threshold. The row positions read below must exist within that count.
            If RowCounter.Count(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(mydata), ManifestKeyHolder.GetInt(188160)))) > ManifestKeyHolder.GetInt(188164) Then
                ' The file is the staging folder plus a stored name. Whether it appends or
                ' overwrites is set by a stored flag.
                Dim myDBFileNameW As StreamWriter = StreamWriterFactory.CreateWriter(FilterBuilder.BuildFilter(pasExtfname, ManifestDataHolder.GetString2(327958)), ManifestKeyHolder.GetInt(188168) <> 0)
                ' Builds value, separator, value, separator, value, separator. Each value is read
                ' from a stored column on a row whose table and position come from stored keys.
                Dim DirectoryNames As String = StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(mydata), ManifestKeyHolder.GetInt(188172))), ManifestKeyHolder.GetInt(188176)), ManifestDataHolder.GetString2(75992)), ManifestDataHolder.GetString2(285665)), RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(mydata), ManifestKeyHolder.GetInt(188180))), ManifestKeyHolder.GetInt(188184)), ManifestDataHolder.GetString2(122374))), ManifestDataHolder.GetString2(285665)), RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(mydata), ManifestKeyHolder.GetInt(188188))), ManifestKeyHolder.GetInt(188192)), ManifestDataHolder.GetString2(115968))), ManifestDataHolder.GetString2(285665)))

                SessionState.ShowError(DirectoryNames)
                ' The stored text is added before the line break. Flush and Close are then called
                ' in that order.
                TextWriterHelper.WriteLine(myDBFileNameW, FilterBuilder.BuildFilter(DirectoryNames, ManifestDataHolder.GetString2(58765)))
                WriterCloser.Flush(myDBFileNameW)
                WriterFlusher.Close(myDBFileNameW)

            End If

        Catch ex As Exception
            ' Logs the error with the form's name but does not rethrow. The caller keeps zipping
            ' without the summary file.
            SessionState.ShowError(FilterBuilder3.BuildFilter(ExceptionFormatter.FormatMessage(ex), ManifestDataHolder.GetString2(327975), ControlLookup.GetName(Me)))
        End Try
    End Sub

    ''' <summary>
    ''' Opens a new tuple-fill child window for one report section. The title is a stored text. The
    ''' id is read from ReportDataSet: a stored filter picks rows from a stored table, a stored
    ''' position picks one row, and its stored column is converted to Double. Any error, such as no
    ''' row at that position, is caught and no window opens.
    ''' </summary>
    Private Sub OpenFillTupleFromFirstRow(sender As Object, e As EventArgs)

        Try
            Dim strMsgheadingNEW2 As String = ManifestDataHolder.GetString2(323141)

            Dim Paramstring2112 As Double = ValueTextConverter.ToDouble(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ReportDataSet), ManifestKeyHolder.GetInt(188196)), ManifestDataHolder.GetString2(328020))(ManifestKeyHolder.GetInt(188200)), ManifestDataHolder.GetString2(75992)))

            ' Each call replaces the FormRegistry reference with a new window; an earlier window
            ' is not closed here. The new window is made an MDI child of this form.
            FormRegistry.FillTupleForm = New frm_FillTouple
            FormRegistry.FillTupleForm.SetFormFromID((strMsgheadingNEW2), Paramstring2112)
            MdiParentSetter.SetMdiParent(FormRegistry.FillTupleForm, Me)
            FormShower.Show(FormRegistry.FillTupleForm)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Works the same way as OpenFillTupleFromFirstRow, with its own title, table, filter and row
    ''' position.
    ''' </summary>
    Private Sub OpenFillTupleFromSecondRow(sender As Object, e As EventArgs)

        Try
            Dim strMsgheadingNEW2 As String = ManifestDataHolder.GetString2(323208)

            Dim Paramstring2112 As Double = ValueTextConverter.ToDouble(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ReportDataSet), ManifestKeyHolder.GetInt(188204)), ManifestDataHolder.GetString2(328101))(ManifestKeyHolder.GetInt(188208)), ManifestDataHolder.GetString2(75992)))

            FormRegistry.FillTupleForm = New frm_FillTouple
            FormRegistry.FillTupleForm.SetFormFromID((strMsgheadingNEW2), Paramstring2112)
            MdiParentSetter.SetMdiParent(FormRegistry.FillTupleForm, Me)
            FormShower.Show(FormRegistry.FillTupleForm)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the first two handlers, with a third title and filter.
    ''' </summary>
    Private Sub OpenFillTupleFromThirdRow(sender As Object, e As EventArgs)

        Try
            Dim strMsgheadingNEW2 As String = ManifestDataHolder.GetString2(323269)

            Dim Paramstring2112 As Double = ValueTextConverter.ToDouble(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ReportDataSet), ManifestKeyHolder.GetInt(188212)), ManifestDataHolder.GetString2(328176))(ManifestKeyHolder.GetInt(188216)), ManifestDataHolder.GetString2(75992)))

            FormRegistry.FillTupleForm = New frm_FillTouple
            FormRegistry.FillTupleForm.SetFormFromID((strMsgheadingNEW2), Paramstring2112)
            MdiParentSetter.SetMdiParent(FormRegistry.FillTupleForm, Me)
            FormShower.Show(FormRegistry.FillTupleForm)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same flow, except the title goes through TextNormalizer.NormalizeKey before SetFormFromID
    ''' receives it.
    ''' </summary>
    Private Sub OpenFillTupleFromFourthRow(sender As Object, e As EventArgs)

        Try
            Dim Rbisyltt As String = TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(328227))
            Dim Paramstring2112 As Double = ValueTextConverter.ToDouble(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ReportDataSet), ManifestKeyHolder.GetInt(188220)), ManifestDataHolder.GetString2(328276))(ManifestKeyHolder.GetInt(188224)), ManifestDataHolder.GetString2(75992)))

            FormRegistry.FillTupleForm = New frm_FillTouple
            FormRegistry.FillTupleForm.SetFormFromID((Rbisyltt), Paramstring2112)
            MdiParentSetter.SetMdiParent(FormRegistry.FillTupleForm, Me)
            FormShower.Show(FormRegistry.FillTupleForm)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as OpenFillTupleFromFourthRow, with its own normalized title and filter.
    ''' </summary>
    Private Sub OpenFillTupleFromFifthRow(sender As Object, e As EventArgs)
        Try
            Dim Rbisyltt As String = TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(328339))
            Dim Paramstring2112 As Double = ValueTextConverter.ToDouble(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ReportDataSet), ManifestKeyHolder.GetInt(188228)), ManifestDataHolder.GetString2(328414))(ManifestKeyHolder.GetInt(188232)), ManifestDataHolder.GetString2(75992)))

            FormRegistry.FillTupleForm = New frm_FillTouple
            FormRegistry.FillTupleForm.SetFormFromID((Rbisyltt), Paramstring2112)
            MdiParentSetter.SetMdiParent(FormRegistry.FillTupleForm, Me)
            FormShower.Show(FormRegistry.FillTupleForm)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the auto-fill detail window modally, with the start position taken from a stored key.
    ''' Errors are caught and produce no message.
    ''' </summary>
    Private Sub ShowAutoFilDetail(sender As Object, e As EventArgs)
        Try


            Dim Fcf As New Frm_AutoFilDetaill
            FormStartPositionSetter.SetStartPosition(Fcf, CType(ManifestKeyHolder.GetInt(188236), FormStartPosition))
            Dim dg As DialogResult = DialogRunner.Run(Fcf)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the About window modally. There is no Try block here, so an error reaches the caller.
    ''' </summary>
    Private Sub ShowAboutUs(sender As Object, e As EventArgs) Handles AboutUsToolStripMenuItem.Click


        Dim Frm_Aboutus3 As New frm_Aboutus
        FormStartPositionSetter.SetStartPosition(Frm_Aboutus3, CType(ManifestKeyHolder.GetInt(188240), FormStartPosition))
        Dim dg As DialogResult = DialogRunner.Run(Frm_Aboutus3)
    End Sub

    ''' <summary>
    ''' If ProductType matches a stored key, this starts a stored program and returns. Otherwise it
    ''' ends every process with a stored name and then runs another program through ShellRunner.
    ''' That program's path is the startup folder, a stored text and the Precision setting.
    ''' </summary>
    Private Sub LaunchOrCloseProcesses(sender As Object, e As EventArgs) Handles WebeMCAToolStripMenuItem.Click

        Try

            If XBRL.ProductType = ManifestKeyHolder.GetInt(188244) Then
                ' The existence check uses the startup folder, but the start path uses the folder
                ' of the running executable. The product-type branch always exits here, whether or
                ' not anything started.
                If FileChecker.Exists(FilterBuilder.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(328503))) Then
                    Dim pi As ProcessStartInfo = StartInfoFactory.CreateStartInfo(FilterBuilder.BuildFilter(DirectoryNameReader.GetDirectory(ApplicationPathReader.GetExecutablePath()), ManifestDataHolder.GetString2(328503)))
                    WindowStyleSetter.SetWindowStyle(pi, CType(ManifestKeyHolder.GetInt(188248), ProcessWindowStyle))
                    Dim p As Process = ProcessLauncher.Start(pi)


                End If

                Exit Sub
            End If


            Dim pasAccountsxbrl As String = FilterBuilder3.BuildFilter(AppPaths2.StartupPath(), ManifestDataHolder.GetString2(328542), IndexBoxer.FormatValue(AppSettings.Precision))

            Dim myProcess() As Process = RunningProcessFinder.GetProcesses(ManifestDataHolder.GetString2(328593))
            Dim xm As Integer = ManifestKeyHolder.GetInt(188252)
            ' The index starts at a stored value and steps by another stored value. Kill runs on
            ' each process visited below the array length.
            Do While (xm < myProcess.Length)
                ProcessKiller.Kill(myProcess(xm))
                xm = xm + ManifestKeyHolder.GetInt(188256)
            Loop

            ' The window style, wait flag and timeout passed to ShellRunner all come from stored
            ' keys. Errors in this handler are caught and produce no message.
            Dim x31 As Integer = ShellRunner.Run(pasAccountsxbrl, CType(ManifestKeyHolder.GetInt(188260), AppWinStyle), ManifestKeyHolder.GetInt(188264) <> 0, ManifestKeyHolder.GetInt(188268))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShowHelpVideoDemo(sender As Object, e As EventArgs) Handles ToolStripMenuVideo.Click

        Try

            ' Keeps a single help-video window: it creates one when none exists or the last one is
            ' disposed, as an MDI child of FormRegistry.MainForm with a stored window state. If a
            ' live window exists, it is focused instead.
            If FormRegistry.HelpVideoDemoForm Is Nothing Then


                FormRegistry.HelpVideoDemoForm = New frm_HelpVideoDemo
                MdiParentSetter.SetMdiParent(FormRegistry.HelpVideoDemoForm, FormRegistry.MainForm)


                WindowStateSetter.SetWindowState(FormRegistry.HelpVideoDemoForm, CType(ManifestKeyHolder.GetInt(188272), FormWindowState))
                FormShower.Show(FormRegistry.HelpVideoDemoForm)
            ElseIf FormOpenChecker.IsDisposed(FormRegistry.HelpVideoDemoForm) Then
                FormRegistry.HelpVideoDemoForm = New frm_HelpVideoDemo
                MdiParentSetter.SetMdiParent(FormRegistry.HelpVideoDemoForm, FormRegistry.MainForm)


                WindowStateSetter.SetWindowState(FormRegistry.HelpVideoDemoForm, CType(ManifestKeyHolder.GetInt(188276), FormWindowState))
                FormShower.Show(FormRegistry.HelpVideoDemoForm)


            Else

                Dim temp As Boolean = ControlFocuser.Focus(FormRegistry.HelpVideoDemoForm)

            End If

        Catch ex As Exception
            ' Unlike the other window handlers, a failure here is reported through ShowError with
            ' a stored prefix.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(328610), ExceptionFormatter.FormatMessage(ex)))

        End Try

    End Sub


End Class
