' Backs up and restores company data for the form's two list views. On load, bindComapnyGrid fills
' the shared DataSet dset through obj_RemoteServer, and bind_restore_CompGrid turns it into the
' rows of Lst_Comp. btn_Backup_Click sends one or several checked companies down one of two
' routes. When XBRL.Type matches a value read from ManifestKeyHolder, obj_RemoteServer builds the
' archive bytes. Otherwise database files are copied into a timestamped staging folder, listed by
' GetCompZipFileData, zipped and copied to the file the user chose. Restore reverses this: the
' archive goes to obj_RemoteServer or is extracted through ExtractZipInto, each company is matched
' by name or inserted with a new code, and files are copied from the old code to the new one.
' Nearly every count, flag, index and text comes from ManifestKeyHolder and ManifestDataHolder,
' and the fields obj_RemoteServer, cn, dset and msgShowCount carry state from one method to the
' next.
Imports App

Public Class frm_CompBackup
    ''' <summary>
    ''' Shared command field; GetNextCompanyCodeLocal replaces it with a new OleDbCommand on every
    ''' call, so nothing set on an earlier instance carries over.
    ''' </summary>
    Dim Comd As New OleDbCommand
    ''' <summary>
    ''' Shared connection field. GetCompZipFileData, restore_BacklupComp and
    ''' restore_BacklupOverwrite each replace it with a fresh OleDbConnection to the data-path
    ''' database, open it and close it in their Finally blocks, so none of them depends on what an
    ''' earlier call left here.
    ''' </summary>
    Dim cn As New OleDbConnection
    Dim da As OleDbDataAdapter
    ''' <summary>
    ''' Filled by bindComapnyGrid and read by bind_restore_CompGrid, so the two must run in that
    ''' order; the list rows come from the table chosen by a ManifestKeyHolder index.
    ''' </summary>
    Dim dset As DataSet
    ''' <summary>
    ''' Scripting FileSystemObject used only for CopyFile, whose third argument decides whether an
    ''' existing target is overwritten; every copy helper reads that argument from
    ''' ManifestKeyHolder.
    ''' </summary>
    Dim FsO As Scripting.FileSystemObject = New Scripting.FileSystemObjectClass
    ''' <summary>
    ''' Shared server object for data sets, backups, restores, inserts and scalar queries.
    ''' backup_CompAll, restore_backupAllComp and restore_BacklupComp replace it with a new
    ''' instance, so later calls in the same session use that instance, while bindComapnyGrid and
    ''' GetNextCompanyCode call InitialiseConn on whichever instance is current.
    ''' </summary>
    Dim obj_RemoteServer As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Carries the "show completion message" state between methods. restore_BacklupOverwrite and
    ''' restore_BacklupComp assign it after copying files, and restore_Comp and restore_BacklupComp
    ''' compare it with a ManifestKeyHolder value before showing the message, then reset it so the
    ''' next restore does not inherit this state.
    ''' </summary>
    Dim msgShowCount As Int32 = ManifestKeyHolder.GetInt(503596)
    Private Class ZipSettings
        Public Property CreateZipfiles As Integer

        Public Property FileZipName As String

        Public Property ZipUpdate As Boolean
    End Class

    ''' <summary>
    ''' Calls Dispose during FormClosing, with a flag read from ManifestKeyHolder as the disposing
    ''' argument, before the form finishes closing.
    ''' </summary>
    Private Sub frm_CompBackup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(ManifestKeyHolder.GetInt(500768) <> 0)
    End Sub
    ''' <summary>
    ''' Ctrl plus one of two key codes from ManifestKeyHolder runs the backup or restore button
    ''' handler directly. Because = binds tighter than And, each test reads as e.Control And
    ''' (e.KeyCode = code). Passing Nothing for sender and e works because neither handler reads
    ''' them.
    ''' </summary>
    Private Sub frm_CompBackup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control And e.KeyCode = ManifestKeyHolder.GetInt(500772) Then
            btn_Backup_Click(Nothing, Nothing)
        ElseIf e.Control And e.KeyCode = ManifestKeyHolder.GetInt(500776) Then
            btn_Restore_Click(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Reads taskbar and control-box visibility from ManifestKeyHolder, then fills dset and then
    ''' Lst_Comp, the order the two binders need.
    ''' </summary>
    Private Sub frm_CompBackup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ShowInTaskbar = ManifestKeyHolder.GetInt(500780) <> 0
        Me.ControlBox = ManifestKeyHolder.GetInt(500784) <> 0
        bindComapnyGrid()
        bind_restore_CompGrid()
    End Sub
    ''' <summary>
    ''' Points obj_RemoteServer at the data-path database with InitialiseConn, using the same
    ''' connection-string pieces around AppPaths2.GetDataPath() that cn uses, then asks it to fill
    ''' dset with one query. InitialiseConn sits outside the Try, so its errors reach the caller.
    ''' GetDataSet errors are swallowed, which leaves dset as a new DataSet that may hold no tables.
    ''' The restore routes call this again after a successful restore so the grid picks up newly
    ''' added companies.
    ''' </summary>
    Private Sub bindComapnyGrid()
        obj_RemoteServer.InitialiseConn(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(57823) & AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108691), AppPaths2.GetDataPath(), ManifestKeyHolder.GetInt(500788))
        Try
            ' A new DataSet on every call keeps rows from an earlier fill out of the tables the
            ' list is rebuilt from.
            dset = New DataSet
            obj_RemoteServer.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(571547), AppSettings.LastMessage, dset, ManifestDataHolder.GetString2(115760))
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds Lst_Comp from dset: each data row becomes an item whose text is one column and
    ''' whose first added sub-item is another. Items(i) reaches the item just added only while the
    ''' loop index equals that item's position after Clear. Any error, including dset holding no
    ''' tables after a failed bindComapnyGrid, is swallowed and leaves the list with whatever rows
    ''' were added so far.
    ''' </summary>
    Private Sub bind_restore_CompGrid()
        Dim i As Integer
        Dim row As Integer = ManifestKeyHolder.GetInt(500792)
        Dim itm As New ListViewItem
        Me.Lst_Comp.Items.Clear()
        Try
            For i = ManifestKeyHolder.GetInt(500804) To dset.Tables(ManifestKeyHolder.GetInt(500796)).Rows.Count - ManifestKeyHolder.GetInt(500800) Step ManifestKeyHolder.GetInt(500832)
                ' The item text is the column that later serves as the company code: it goes into
                ' backup file paths, into CInt in GetCompZipFileData, and into the COMPLst
                ' comparison there.
                Dim newItem As ListViewItem = Me.Lst_Comp.Items.Add(dset.Tables(ManifestKeyHolder.GetInt(500808)).Rows(i)(ManifestDataHolder.GetString2(122374)).ToString)
                ' The sub-item holds a second column; backup_Comp builds its suggested file name
                ' from a sub-item of the first checked row, and backup_CompAll stores a sub-item's
                ' text as the Hashtable value.
                Dim subItm As ListViewItem.ListViewSubItem = Me.Lst_Comp.Items(i).SubItems.Add(dset.Tables(ManifestKeyHolder.GetInt(500812)).Rows(i)(ManifestDataHolder.GetString2(115968)).ToString)
                ' The row whose code column equals AppSettings.SessionTimeout as text starts with
                ' the check state taken from ManifestKeyHolder, so that company is marked when the
                ' form opens.
                If AppSettings.SessionTimeout.ToString = dset.Tables(ManifestKeyHolder.GetInt(500816)).Rows(i)(ManifestDataHolder.GetString2(122374)).ToString Then
                    Me.Lst_Comp.Items(i).Checked = ManifestKeyHolder.GetInt(500824) <> 0
                End If

                row = row + ManifestKeyHolder.GetInt(500828)
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Backs up the checked company; btn_Backup_Click uses it when the checked count does not
    ''' exceed a ManifestKeyHolder threshold. The user picks a target file. Then either
    ''' obj_RemoteServer returns the backup bytes, or the database files are copied into a
    ''' timestamped staging folder, listed by GetCompZipFileData, zipped and copied to the target.
    ''' Errors in the local route close the wait form and show the message; errors before that point
    ''' only show the message.
    ''' </summary>
    Private Sub backup_Comp()
        Dim row As Integer
        Dim fileName As String
        Dim UnZip As Boolean
        Dim sSave As SaveFileDialog
        Dim CompFolder As String
        Dim dateNow As DateTime
        Dim backupData() As Byte
        Dim DirectList As ArrayList
        Dim yearIdx As Integer
        Dim datasets As DataTable
        Dim yearText As String
        Dim oleCon As OleDbConnection
        Dim datasets2 As DataTable
        Dim CmpPath As String
        Dim oleCon2 As OleDbConnection
        Try
            SessionState.ShowError(ManifestDataHolder.GetString2(348534))
            ' UnZip starts at one ManifestKeyHolder value and is overwritten with another as soon
            ' as the scan meets a checked item. If it ends up True, the method shows a prompt,
            ' checks and selects one fixed item, and stops before the save dialog.
            UnZip = ManifestKeyHolder.GetInt(500836) <> 0

            Dim ZipFile As New WebControlCS.ClsZip32
            sSave = New SaveFileDialog
            For row = ManifestKeyHolder.GetInt(500844) To Lst_Comp.Items.Count - ManifestKeyHolder.GetInt(500840) Step ManifestKeyHolder.GetInt(500852)
                If Lst_Comp.Items(row).Checked Then
                    UnZip = ManifestKeyHolder.GetInt(500848) <> 0
                End If
            Next
            ' Exiting here happens before the wait form and the staging folder exist, so neither
            ' has to be cleaned up.
            If UnZip Then
                Dim Res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(571668), ManifestDataHolder.GetString2(348725), CType(ManifestKeyHolder.GetInt(500856), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(500860), MessageBoxIcon))
                Lst_Comp.Items(ManifestKeyHolder.GetInt(500864)).Checked = ManifestKeyHolder.GetInt(500868) <> 0
                Lst_Comp.Items(ManifestKeyHolder.GetInt(500872)).Selected = ManifestKeyHolder.GetInt(500876) <> 0
                Exit Sub
            End If
            Try
                ' The filter is assigned inside its own Try because SaveFileDialog throws on a
                ' malformed filter pattern, and that should not stop the backup.
                sSave.Filter = ManifestDataHolder.GetString2(348583)
            Catch ex As Exception
            End Try
            ' The suggested name is a sub-item of the first checked item, passed through
            ' SessionState.ToStr together with a second ManifestDataHolder text. With no checked
            ' item, indexing CheckedItems throws and the outer Catch shows the message.
            sSave.FileName = SessionState.ToStr(Lst_Comp.CheckedItems(ManifestKeyHolder.GetInt(500880)).SubItems(ManifestKeyHolder.GetInt(500884)).Text, ManifestDataHolder.GetString2(327136))
            ' A dialog result equal to the ManifestKeyHolder value ends the backup before any file
            ' work starts.
            If sSave.ShowDialog = ManifestKeyHolder.GetInt(500888) Then Exit Sub
            AppSettings.WaitForm = New frm_wait
            AppSettings.WaitForm.Show()
            ' DoEvents lets the wait form paint before the long copy and zip work blocks the UI
            ' thread.
            Application.DoEvents()
            fileName = sSave.FileName
            Dim strFolder As String = System.Environment.GetFolderPath(CType(ManifestKeyHolder.GetInt(500892), System.Environment.SpecialFolder))
            dateNow = Now
            ' The staging folder is a special folder chosen by a ManifestKeyHolder value, followed
            ' by the current time formatted with a ManifestDataHolder pattern; no separator is
            ' added here. The time component keeps separate runs apart unless two runs produce the
            ' same formatted text.
            CompFolder = dateNow.ToString(ManifestDataHolder.GetString2(327180))
            CompFolder = strFolder & CompFolder
            SessionState.ShowError(ManifestDataHolder.GetString2(571735) & CompFolder & ManifestDataHolder.GetString2(327248))
            ' When XBRL.Type equals the ManifestKeyHolder value, obj_RemoteServer builds the
            ' backup and this code only writes it to disk; otherwise every file is copied and
            ' zipped locally.
            If XBRL.Type = ManifestKeyHolder.GetInt(500896) Then
                If Lst_Comp.CheckedItems.Count > ManifestKeyHolder.GetInt(500900) Then
                    ' Only the first checked company is sent, together with chk_all.Checked and
                    ' the year text held in AppSettings.DefaultDateFormat.
                    backupData = obj_RemoteServer.CreateBackup(Lst_Comp.CheckedItems(ManifestKeyHolder.GetInt(500904)).Text, AppSettings.LastMessage, chk_all.Checked, AppSettings.DefaultDateFormat)
                    ' The bytes are written only when the nullness test on backupData matches the
                    ' ManifestKeyHolder flag and AppSettings.LastMessage is empty; otherwise
                    ' LastMessage is shown. And evaluates both operands, so the LastMessage test
                    ' runs in every case.
                    If (backupData Is Nothing) = (ManifestKeyHolder.GetInt(500908) <> 0) And AppSettings.LastMessage.ToString = "" Then
                        IO.File.WriteAllBytes(fileName, backupData)
                        AppSettings.WaitForm.Close()
                        Dim uRes As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(571790), CType(ManifestKeyHolder.GetInt(500920), MsgBoxStyle), ManifestDataHolder.GetString2(348725))
                    Else
                        AppSettings.WaitForm.Close()
                        Dim uRes As MsgBoxResult = MsgBox(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(500924), MsgBoxStyle), ManifestDataHolder.GetString2(348725))
                    End If
                Else
                    ' When CheckedItems.Count does not exceed the ManifestKeyHolder value, the
                    ' same prompt as the earlier check appears, one fixed row is checked and
                    ' selected, and the backup stops.
                    Dim Res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(571668), ManifestDataHolder.GetString2(49885), CType(ManifestKeyHolder.GetInt(500928), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(500932), MessageBoxIcon))
                    Lst_Comp.Items(ManifestKeyHolder.GetInt(500936)).Checked = ManifestKeyHolder.GetInt(500940) <> 0
                    Lst_Comp.Items(ManifestKeyHolder.GetInt(500944)).Selected = ManifestKeyHolder.GetInt(500948) <> 0
                    Exit Sub
                End If
            Else
                Try

                    ' An existing staging folder of the same name is deleted with its contents and
                    ' recreated so files from an earlier run cannot mix in; the subfolder named by
                    ' ManifestDataHolder is created in both branches.
                    If Not IO.Directory.Exists(CompFolder) Then
                        Dim DirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(CompFolder)
                        Dim CompDirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(CompFolder & ManifestDataHolder.GetString2(277948))
                    Else
                        IO.Directory.Delete(CompFolder, ManifestKeyHolder.GetInt(500952) <> 0)
                        Dim DirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(CompFolder)
                        Dim CompDirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(CompFolder & ManifestDataHolder.GetString2(277948))
                    End If

                    SessionState.ShowError(ManifestDataHolder.GetString2(327257) & CompFolder & ManifestDataHolder.GetString2(327296))
                    For row = ManifestKeyHolder.GetInt(500960) To Lst_Comp.Items.Count - ManifestKeyHolder.GetInt(500956) Step ManifestKeyHolder.GetInt(501324)
                        If Lst_Comp.Items(row).Checked Then
                            ' With chk_all checked, every year in a ManifestKeyHolder range is
                            ' tried; otherwise only the year text in AppSettings.DefaultDateFormat
                            ' is used. A year is skipped when the company's database file for it
                            ' does not exist.
                            If chk_all.Checked Then
                                For yearIdx = ManifestKeyHolder.GetInt(500964) To ManifestKeyHolder.GetInt(501144) Step ManifestKeyHolder.GetInt(501140)
                                    datasets = New DataTable
                                    yearText = yearIdx.ToString
                                    ''Folder For Company
                                    If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(yearText) & ManifestDataHolder.GetString2(327319) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517)) Then
                                        oleCon = New OleDbConnection(ManifestDataHolder.GetString2(57823) & AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(yearText) & ManifestDataHolder.GetString2(327319) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517))
                                        ' Fill opens and closes the adapter's connection by
                                        ' itself. Each returned row's column names a per-row file,
                                        ' which is copied when it exists, with the year appended
                                        ' to the copy's name so that years do not collide in the
                                        ' staging folder.
                                        Dim pro_Count As Int32 = New OleDbDataAdapter(ManifestDataHolder.GetString2(327332), oleCon).Fill(datasets)
                                        For Each datarw As DataRow In datasets.Rows
                                            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(yearText) & ManifestDataHolder.GetString2(148745) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(59025) & datarw(ManifestDataHolder.GetString2(26016)) & ManifestDataHolder.GetString2(45517)) Then
                                                IO.File.Copy(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(yearText) & ManifestDataHolder.GetString2(148745) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(59025) & datarw(ManifestDataHolder.GetString2(26016)) & ManifestDataHolder.GetString2(45517), CompFolder & ManifestDataHolder.GetString2(327417) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(59025) & datarw(ManifestDataHolder.GetString2(26016)) & (ManifestDataHolder.GetString2(327428) & Trim(yearText) & ManifestDataHolder.GetString2(43345)))
                                            End If
                                        Next
                                        ''Folder For Backup
                                        Dim CompPath As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(yearText) & ManifestDataHolder.GetString2(327319) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517)
                                        ' The year's company database goes into the staging folder
                                        ' with the year in its name. File.Copy here does not
                                        ' overwrite, so the staging folder must not already hold
                                        ' that name.
                                        IO.File.Copy(CompPath, CompFolder & ManifestDataHolder.GetString2(98329) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(327428) & Trim(yearText) & ManifestDataHolder.GetString2(43345))
                                    End If
                                Next
                            Else
                                datasets2 = New DataTable
                                ' CmpPath is the single year taken from
                                ' AppSettings.DefaultDateFormat; the rest of this branch matches
                                ' one pass of the year loop above.
                                CmpPath = Trim(AppSettings.DefaultDateFormat)
                                If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(CmpPath) & ManifestDataHolder.GetString2(327319) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517)) Then
                                    oleCon2 = New OleDbConnection(ManifestDataHolder.GetString2(57823) & AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(CmpPath) & ManifestDataHolder.GetString2(327319) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517))
                                    Dim pro_Count As Int32 = New OleDbDataAdapter(ManifestDataHolder.GetString2(327332), oleCon2).Fill(datasets2)

                                    For Each datarw As DataRow In datasets2.Rows
                                        If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(CmpPath) & ManifestDataHolder.GetString2(148745) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(59025) & datarw(ManifestDataHolder.GetString2(26016)) & ManifestDataHolder.GetString2(45517)) Then
                                            IO.File.Copy(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(CmpPath) & ManifestDataHolder.GetString2(148745) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(59025) & datarw(ManifestDataHolder.GetString2(26016)) & ManifestDataHolder.GetString2(45517), CompFolder & ManifestDataHolder.GetString2(327417) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(59025) & datarw(ManifestDataHolder.GetString2(26016)) & (ManifestDataHolder.GetString2(327428) & Trim(CmpPath) & ManifestDataHolder.GetString2(43345)))
                                        End If
                                    Next

                                    Dim CompPath As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(CmpPath) & ManifestDataHolder.GetString2(327319) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517)
                                    IO.File.Copy(CompPath, CompFolder & ManifestDataHolder.GetString2(98329) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(327428) & Trim(CmpPath) & ManifestDataHolder.GetString2(43345))
                                End If
                            End If
                            ' This per-company file is copied without an existence check, so a
                            ' missing source throws and the inner Catch ends the backup with its
                            ' message.
                            IO.File.Copy(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108621) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517), CompFolder & ManifestDataHolder.GetString2(98329) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517))
                            ''Copy File for Renamig 
                            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(288018)) Then
                                IO.File.Copy(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(288018), CompFolder & ManifestDataHolder.GetString2(327439))
                            End If
                            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(288076)) Then
                                IO.File.Copy(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(288076), CompFolder & ManifestDataHolder.GetString2(327468))
                            End If
                            ' UnZip is reassigned after each copied company, and the test after
                            ' the loop uses its last value to decide whether to prompt and stop
                            ' before zipping.
                            UnZip = ManifestKeyHolder.GetInt(501320) <> 0
                        End If
                    Next
                    ' Exiting here skips the zip and staging-folder steps below.
                    If UnZip Then
                        Dim Res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(571668), ManifestDataHolder.GetString2(49885), CType(ManifestKeyHolder.GetInt(501328), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(501332), MessageBoxIcon))
                        Lst_Comp.Items(ManifestKeyHolder.GetInt(501336)).Checked = ManifestKeyHolder.GetInt(501340) <> 0
                        Lst_Comp.Items(ManifestKeyHolder.GetInt(501344)).Selected = ManifestKeyHolder.GetInt(501348) <> 0
                        Exit Sub
                    End If
                    ' DirectList stays empty, so GetCompZipFileData writes a line for every
                    ' checked company into the staging folder.
                    DirectList = New ArrayList
                    GetCompZipFileData(CompFolder, DirectList)

                    ''Create Zip
                    If IO.Directory.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(277948)) Then
                        ' The zip is built as a fixed file in the data path, copied to fileName
                        ' and then deleted; the Else branch differs only in creating the data-path
                        ' subfolder first. File.Copy to fileName does not overwrite, so an
                        ' existing file at that path raises an error, which the inner Catch shows.
                        SessionState.ZipFolder(CompFolder, AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(327501))
                        SessionState.ShowError(ManifestDataHolder.GetString2(571865))
                        IO.File.Copy(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(327501), fileName)
                        SessionState.ShowError(ManifestDataHolder.GetString2(327589) & fileName & ManifestDataHolder.GetString2(327652))
                        IO.File.Delete(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(327501))
                        SessionState.ShowError(ManifestDataHolder.GetString2(327673))
                    Else
                        Dim dd As IO.DirectoryInfo = IO.Directory.CreateDirectory(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(277948))
                        SessionState.ZipFolder(CompFolder, AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(327501))
                        SessionState.ShowError(ManifestDataHolder.GetString2(571920))
                        IO.File.Copy(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(327501), fileName)
                        SessionState.ShowError(ManifestDataHolder.GetString2(327589) & fileName & ManifestDataHolder.GetString2(327652))
                        IO.File.Delete(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(327501))
                        SessionState.ShowError(ManifestDataHolder.GetString2(327673))
                    End If
                    ' Removing the staging folder is best effort; a failure is ignored because the
                    ' archive has already been copied to fileName.
                    Try
                        ''Zipping and Deleteing File
                        IO.Directory.Delete(CompFolder, ManifestKeyHolder.GetInt(501352) <> 0)
                    Catch ex As Exception
                    End Try
                    AppSettings.WaitForm.Close()
                    ' The success message follows the staging-folder removal whether or not that
                    ' removal worked.
                    Dim uRes As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(571790), CType(ManifestKeyHolder.GetInt(501356), MsgBoxStyle), ManifestDataHolder.GetString2(348725))

                Catch ex As Exception
                    ' The wait form is closed before the message box so it does not stay on screen
                    ' over the error.
                    AppSettings.WaitForm.Close()
                    Dim Res As DialogResult = MessageBox.Show(ex.Message)
                End Try

            End If
        Catch ex As Exception
            ' Errors raised before the wait form exists, such as indexing an empty CheckedItems,
            ' land here and are only shown.
            Dim Res As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the checked rows. A count above a ManifestKeyHolder threshold goes to backup_CompAll
    ''' and any other count to backup_Comp; both methods read Lst_Comp themselves rather than
    ''' receiving the count.
    ''' </summary>
    Private Sub btn_Backup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Backup.Click
        Try
            Dim chk As Int32 = ManifestKeyHolder.GetInt(501360)
            For row As Int32 = ManifestKeyHolder.GetInt(501368) To Lst_Comp.Items.Count - ManifestKeyHolder.GetInt(501364) Step ManifestKeyHolder.GetInt(501376)
                If Me.Lst_Comp.Items(row).Checked Then
                    chk = chk + ManifestKeyHolder.GetInt(501372)
                End If
            Next
            If chk > ManifestKeyHolder.GetInt(501380) Then
                backup_CompAll()
            Else
                backup_Comp()
            End If
        Catch ex As Exception
            Dim result As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Backs up several checked companies at once. Checked codes and names are gathered into
    ''' compList and the user picks a target file. Then either obj_RemoteServer.CreateBackup_AllComp
    ''' returns the archive bytes, or each company's year databases and extra files are copied into
    ''' a timestamped staging folder under CurrentDirectoryReader.GetPath(), listed by
    ''' GetCompZipFileData, zipped and copied to the target. Copied records whether anything was
    ''' copied and decides whether the completion message appears.
    ''' </summary>
    Private Sub backup_CompAll()
        Dim row As Integer
        Dim fileName As String
        Dim UnZip, Copied As Boolean
        Dim COMPLst As ArrayList
        Dim sSave As SaveFileDialog
        Dim compList As Hashtable
        Dim CompFolder As String
        Dim dateNow As DateTime
        Dim backupData() As Byte
        Dim lastYear, yearIdx As Integer
        Dim datasets As DataTable
        Dim yearText As String
        Dim oleCon As OleDbConnection
        Dim datasets2 As DataTable
        Dim CmpPath As String
        Dim oleCon2 As OleDbConnection
        Try
            SessionState.ShowError(ManifestDataHolder.GetString2(348534))
            UnZip = ManifestKeyHolder.GetInt(501384) <> 0
            Copied = ManifestKeyHolder.GetInt(501388) <> 0
            COMPLst = New ArrayList
            sSave = New SaveFileDialog
            compList = New Hashtable
            ' A fresh server object replaces the shared field, so this method and every later
            ' caller use a different instance from the one bindComapnyGrid initialised.
            obj_RemoteServer = New RemoteClass.RemoteServer
            For row = ManifestKeyHolder.GetInt(501396) To Lst_Comp.Items.Count - ManifestKeyHolder.GetInt(501392) Step ManifestKeyHolder.GetInt(501408)
                If Lst_Comp.Items(row).Checked Then
                    ' compList maps trimmed item text to trimmed sub-item text. Hashtable.Add
                    ' throws on a repeated key, so two rows with the same text end the backup in
                    ' the outer Catch.
                    compList.Add(Trim(Lst_Comp.Items(row).Text).ToString, Trim(Lst_Comp.Items(row).SubItems(ManifestKeyHolder.GetInt(501400)).Text).ToString)
                    UnZip = ManifestKeyHolder.GetInt(501404) <> 0
                End If
            Next
            ' Same checked-rows test as backup_Comp: after the scan, the flag decides whether to
            ' prompt, mark one fixed row and stop before the save dialog.
            If UnZip Then
                Dim Res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(571668), ManifestDataHolder.GetString2(348725), CType(ManifestKeyHolder.GetInt(501412), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(501416), MessageBoxIcon))
                Lst_Comp.Items(ManifestKeyHolder.GetInt(501420)).Checked = ManifestKeyHolder.GetInt(501424) <> 0
                Lst_Comp.Items(ManifestKeyHolder.GetInt(501428)).Selected = ManifestKeyHolder.GetInt(501432) <> 0
                Exit Sub
            End If
            sSave.Filter = ManifestDataHolder.GetString2(571977)
            ' Unlike backup_Comp, the filter and suggested name are fixed ManifestDataHolder
            ' texts, not taken from a list row.
            sSave.FileName = ManifestDataHolder.GetString2(572012)
            If sSave.ShowDialog = ManifestKeyHolder.GetInt(501436) Then Exit Sub
            AppSettings.WaitForm = New frm_wait
            AppSettings.WaitForm.Show()
            Application.DoEvents()
            fileName = sSave.FileName
            Dim strFolder As String = CurrentDirectoryReader.GetPath()
            dateNow = Now
            ' The folder name uses a different ManifestDataHolder time pattern from backup_Comp
            ' and sits under CurrentDirectoryReader.GetPath() rather than a special folder.
            CompFolder = dateNow.ToString(ManifestDataHolder.GetString2(572021))
            CompFolder = strFolder & CompFolder
            ' Creating or recreating the staging folder swallows errors, so a folder that cannot
            ' be deleted or created surfaces later as skipped copies or a failed copy.
            Try
                If IO.Directory.Exists(CompFolder) Then
                    IO.Directory.Delete(CompFolder, ManifestKeyHolder.GetInt(501440) <> 0)
                    Dim DirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(CompFolder)
                Else
                    Dim DirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(CompFolder)
                End If
            Catch ex As Exception
            End Try
            SessionState.ShowError(ManifestDataHolder.GetString2(572036) & CompFolder & ManifestDataHolder.GetString2(327248))


            If XBRL.Type = ManifestKeyHolder.GetInt(501444) Then
                If compList.Count > ManifestKeyHolder.GetInt(501448) Then
                    ' Copied is passed to the call and tested afterwards. The success message
                    ' appears only when Copied is True, while a non-empty AppSettings.LastMessage
                    ' is shown in every case.
                    backupData = obj_RemoteServer.CreateBackup_AllComp(compList, AppSettings.LastMessage, chk_all.Checked, AppSettings.DefaultDateFormat, Copied)
                    If (backupData Is Nothing) = (ManifestKeyHolder.GetInt(501452) <> 0) And AppSettings.LastMessage.ToString = "" Then
                        IO.File.WriteAllBytes(fileName, backupData)
                        AppSettings.WaitForm.Close()
                        If Copied Then
                            Dim uRes As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(571790), CType(ManifestKeyHolder.GetInt(501464), MsgBoxStyle), ManifestDataHolder.GetString2(572093))
                        End If
                    Else
                        AppSettings.WaitForm.Close()
                        Dim uRes As MsgBoxResult = MsgBox(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(501468), MsgBoxStyle), ManifestDataHolder.GetString2(572093))
                    End If
                Else
                    ' When compList is not larger than the ManifestKeyHolder count, the prompt
                    ' appears, one fixed row is checked and selected, and the method stops.
                    Dim Res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(571668), ManifestDataHolder.GetString2(572124), CType(ManifestKeyHolder.GetInt(501472), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(501476), MessageBoxIcon))
                    Lst_Comp.Items(ManifestKeyHolder.GetInt(501480)).Checked = ManifestKeyHolder.GetInt(501484) <> 0
                    Lst_Comp.Items(ManifestKeyHolder.GetInt(501488)).Selected = ManifestKeyHolder.GetInt(501492) <> 0
                    Exit Sub
                End If
            Else
                Try
                    For row = ManifestKeyHolder.GetInt(501500) To Lst_Comp.Items.Count - ManifestKeyHolder.GetInt(501496) Step ManifestKeyHolder.GetInt(501928)
                        If Lst_Comp.Items(row).Checked Then
                            If chk_all.Checked Then
                                ''Copy Company Folder
                                lastYear = CInt(Trim(AppSettings.DefaultDateFormat))
                                For yearIdx = ManifestKeyHolder.GetInt(501504) To lastYear Step ManifestKeyHolder.GetInt(501716)
                                    ' A new DataTable each year keeps the previous year's rows out
                                    ' of this year's per-row file copies.
                                    datasets = New DataTable
                                    yearText = yearIdx.ToString
                                    If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(yearText) & ManifestDataHolder.GetString2(327319) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517)) Then
                                        oleCon = New OleDbConnection(ManifestDataHolder.GetString2(57823) & AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(yearText) & ManifestDataHolder.GetString2(327319) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517))
                                        ' Fill opens oleCon and closes it again, because the
                                        ' connection is closed when Fill starts.
                                        Dim pro_Count As Int32 = New OleDbDataAdapter(ManifestDataHolder.GetString2(327332), oleCon).Fill(datasets)
                                        For Each datarw As DataRow In datasets.Rows
                                            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(yearText) & ManifestDataHolder.GetString2(148745) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(59025) & datarw(ManifestDataHolder.GetString2(26016)) & ManifestDataHolder.GetString2(45517)) Then
                                                IO.File.Copy(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(yearText) & ManifestDataHolder.GetString2(148745) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(59025) & datarw(ManifestDataHolder.GetString2(26016)) & ManifestDataHolder.GetString2(45517), CompFolder & ManifestDataHolder.GetString2(327417) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(59025) & datarw(ManifestDataHolder.GetString2(26016)) & (ManifestDataHolder.GetString2(327428) & Trim(yearText) & ManifestDataHolder.GetString2(43345)))
                                            End If
                                        Next
                                        ' The company's base file is copied once per staging
                                        ' folder: the check on the target skips it in later years,
                                        ' and Copied records that something was copied.
                                        If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108621) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517)) Then
                                            If Not IO.File.Exists(CompFolder & ManifestDataHolder.GetString2(98329) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517)) Then
                                                IO.File.Copy(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108621) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517), CompFolder & ManifestDataHolder.GetString2(98329) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517))
                                                Copied = ManifestKeyHolder.GetInt(501624) <> 0
                                            End If
                                        End If
                                        ' Each year's database is copied once under a
                                        ' year-suffixed name. The company code joins COMPLst only
                                        ' if it is not there yet, so a company with five years of
                                        ' data appears once.
                                        If Not IO.File.Exists(CompFolder & ManifestDataHolder.GetString2(98329) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(327428) & Trim(yearText) & ManifestDataHolder.GetString2(43345)) Then
                                            Dim CompPath As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(yearText) & ManifestDataHolder.GetString2(327319) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517)
                                            IO.File.Copy(CompPath, CompFolder & ManifestDataHolder.GetString2(98329) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(327428) & Trim(yearText) & ManifestDataHolder.GetString2(43345))
                                            If Not COMPLst.Contains(Trim(Lst_Comp.Items(row).Text)) Then
                                                Dim added As Integer = COMPLst.Add(Trim(Lst_Comp.Items(row).Text))
                                            End If
                                            Copied = ManifestKeyHolder.GetInt(501712) <> 0
                                        End If
                                    End If
                                Next
                            Else
                                ' Single-year branch: the same steps for the year in
                                ' AppSettings.DefaultDateFormat, except that the code is added to
                                ' COMPLst without a Contains test. Each Lst_Comp row is visited
                                ' once, so a repeat occurs only when two rows share the same text.
                                datasets2 = New DataTable
                                CmpPath = Trim(AppSettings.DefaultDateFormat)
                                ''Copy Company Folder
                                If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(CmpPath) & ManifestDataHolder.GetString2(327319) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517)) Then
                                    oleCon2 = New OleDbConnection(ManifestDataHolder.GetString2(57823) & AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(CmpPath) & ManifestDataHolder.GetString2(327319) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517))
                                    Dim pro_Count As Int32 = New OleDbDataAdapter(ManifestDataHolder.GetString2(327332), oleCon2).Fill(datasets2)

                                    For Each datarw As DataRow In datasets2.Rows
                                        If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(CmpPath) & ManifestDataHolder.GetString2(148745) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(59025) & datarw(ManifestDataHolder.GetString2(26016)) & ManifestDataHolder.GetString2(45517)) Then
                                            IO.File.Copy(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(CmpPath) & ManifestDataHolder.GetString2(148745) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(59025) & datarw(ManifestDataHolder.GetString2(26016)) & ManifestDataHolder.GetString2(45517), CompFolder & ManifestDataHolder.GetString2(327417) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(59025) & datarw(ManifestDataHolder.GetString2(26016)) & (ManifestDataHolder.GetString2(327428) & Trim(CmpPath) & ManifestDataHolder.GetString2(43345)))
                                        End If
                                    Next

                                    ''Copy query Folder
                                    If IO.Directory.Exists(CompFolder) Then
                                        If Not IO.File.Exists(CompFolder & ManifestDataHolder.GetString2(98329) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(327428) & Trim(CmpPath) & ManifestDataHolder.GetString2(43345)) Then
                                            Dim CompPath As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(58025) & Trim(CmpPath) & ManifestDataHolder.GetString2(327319) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517)
                                            IO.File.Copy(CompPath, CompFolder & ManifestDataHolder.GetString2(98329) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(327428) & Trim(CmpPath) & ManifestDataHolder.GetString2(43345))
                                            Dim added As Integer = COMPLst.Add(Trim(Lst_Comp.Items(row).Text))
                                            Copied = ManifestKeyHolder.GetInt(501920) <> 0
                                        End If
                                        If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108621) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517)) Then
                                            If Not IO.File.Exists(CompFolder & ManifestDataHolder.GetString2(98329) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517)) Then
                                                IO.File.Copy(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108621) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517), CompFolder & ManifestDataHolder.GetString2(98329) & Lst_Comp.Items(row).Text & ManifestDataHolder.GetString2(45517))
                                                Copied = ManifestKeyHolder.GetInt(501924) <> 0
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ''Backup Comp Info
                    GetCompZipFileData(CompFolder, COMPLst)
                    ''Create Zip
                    If IO.Directory.Exists(CompFolder) Then
                        ' GetCompZipFileData has just written the company list. An empty COMPLst,
                        ' which means no year database was copied, lets every checked company
                        ' through; a COMPLst longer than its ManifestKeyHolder count keeps only
                        ' the listed codes. DoEvents lets the wait form repaint before zipping
                        ' blocks the thread.
                        Application.DoEvents()
                        SessionState.ZipFolder(CompFolder, CompFolder & ManifestDataHolder.GetString2(572155))
                        SessionState.ShowError(ManifestDataHolder.GetString2(572178))
                        IO.File.Copy(CompFolder & ManifestDataHolder.GetString2(572155), fileName)
                        SessionState.ShowError(ManifestDataHolder.GetString2(327589) & fileName & ManifestDataHolder.GetString2(327652))
                        IO.File.Delete(CompFolder & ManifestDataHolder.GetString2(572155))
                        SessionState.ShowError(ManifestDataHolder.GetString2(327673))
                    End If
                    ' As in backup_Comp, removing the staging folder is best effort once the
                    ' archive has been copied out.
                    Try
                        ''Zipping and Deleteing File
                        IO.Directory.Delete(CompFolder, ManifestKeyHolder.GetInt(501932) <> 0)
                    Catch ex As Exception
                    End Try
                    AppSettings.WaitForm.Close()
                    ' The message depends on Copied, so a run in which nothing was copied ends
                    ' without any completion message.
                    If Copied Then
                        Dim uRes As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(571790), CType(ManifestKeyHolder.GetInt(501936), MsgBoxStyle), ManifestDataHolder.GetString2(572093))
                    End If
                Catch ex As Exception
                    AppSettings.WaitForm.Close()
                    Dim Res As DialogResult = MessageBox.Show(ex.Message)
                End Try

            End If
            AppSettings.WaitForm.Close()
        Catch ex As Exception
            Dim Res As DialogResult = MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Appends one line per checked company to a list file in rsPath. Each code is looked up
    ''' through obj_RemoteServer, and the line is built from three columns of the first result row.
    ''' An empty FileList lets every checked company be written; a FileList longer than a
    ''' ManifestKeyHolder count lets only the codes it contains be written. The first error stops
    ''' the loop and goes to SessionState.ShowError.
    ''' </summary>
    Private Sub GetCompZipFileData(ByVal rsPath As String, ByRef FileList As ArrayList)
        Dim sqlText As String
        Dim tvDataset As DataSet = New DataSet
        ' cn is opened and closed here although the lookups go through obj_RemoteServer; the
        ' Finally closes it on every path.
        cn = New OleDbConnection(ManifestDataHolder.GetString2(57823) & AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108691))
        Try
            cn.Open()
            Dim row, compCode As Int32
            Dim comb_PCView_filecreate_new As IO.StreamWriter
            For row = ManifestKeyHolder.GetInt(501944) To Lst_Comp.Items.Count - ManifestKeyHolder.GetInt(501940) Step ManifestKeyHolder.GetInt(501996)
                If Lst_Comp.Items(row).Checked Then
                    ' CInt on the item text throws for a non-numeric code, which ends the loop for
                    ' all remaining companies; the integer is appended to the query text without
                    ' quotes.
                    compCode = CInt(Lst_Comp.Items(row).Text)
                    sqlText = ManifestDataHolder.GetString2(327871) & CStr(compCode)
                    tvDataset = New DataSet
                    obj_RemoteServer.GetDataSet(AppSettings.ReportSubtitle, sqlText, AppSettings.LastMessage, tvDataset, ManifestDataHolder.GetString2(115760))
                    If tvDataset.Tables(ManifestKeyHolder.GetInt(501948)).Rows.Count > ManifestKeyHolder.GetInt(501952) Then
                        ' The writer is opened per company with an append flag from
                        ' ManifestKeyHolder and closed after its line, so the file grows one
                        ' company at a time. It is opened only when the lookup returned rows.
                        comb_PCView_filecreate_new = New IO.StreamWriter(rsPath & ManifestDataHolder.GetString2(327958), ManifestKeyHolder.GetInt(501956) <> 0)
                        ' Each of the three fields is followed by the same ManifestDataHolder
                        ' separator that RestoreCompZipData and restore_BacklupOverwrite search
                        ' for, so changing the separator or the field order here breaks both
                        ' parsers. A further ManifestDataHolder text ends each written line.
                        Dim line As String = CStr(tvDataset.Tables(ManifestKeyHolder.GetInt(501960)).Rows(ManifestKeyHolder.GetInt(501964))(ManifestDataHolder.GetString2(75992)) & ManifestDataHolder.GetString2(285665) & tvDataset.Tables(ManifestKeyHolder.GetInt(501968)).Rows(ManifestKeyHolder.GetInt(501972))(ManifestDataHolder.GetString2(122374)) & ManifestDataHolder.GetString2(285665) & tvDataset.Tables(ManifestKeyHolder.GetInt(501976)).Rows(ManifestKeyHolder.GetInt(501980))(ManifestDataHolder.GetString2(115968)) & ManifestDataHolder.GetString2(285665))
                        If FileList.Count = 0 Then
                            SessionState.ShowError(line)
                            comb_PCView_filecreate_new.Write(line & ManifestDataHolder.GetString2(58765))
                        ElseIf FileList.Count > ManifestKeyHolder.GetInt(501984) Then
                            ' The test uses the same column that bind_restore_CompGrid placed in
                            ' the item text, which is also what backup_CompAll stores in COMPLst,
                            ' so the codes are compared as matching strings.
                            If FileList.Contains(tvDataset.Tables(ManifestKeyHolder.GetInt(501988)).Rows(ManifestKeyHolder.GetInt(501992))(ManifestDataHolder.GetString2(122374)).ToString.ToString) Then
                                SessionState.ShowError(line)
                                comb_PCView_filecreate_new.Write(line & ManifestDataHolder.GetString2(58765))
                            End If
                        End If
                        comb_PCView_filecreate_new.Flush()
                        comb_PCView_filecreate_new.Close()
                    End If
                End If
            Next
        Catch ex As Exception
            ' The form name is appended to the message; companies after the failing one are not
            ' processed.
            SessionState.ShowError(ex.Message & ManifestDataHolder.GetString2(327975) & Me.Name)
        Finally
            ' Closing an OleDbConnection that is already closed does nothing, so this works even
            ' when Open failed.
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Chooses the restore route. With Chk_AllCompRestore checked, it works from the checked rows
    ''' of Lst_RestoreComp, which restore_backupAllComp filled: obj_RemoteServer restores them in
    ''' one call, or restore_BacklupComp copies them locally. Otherwise the checked rows of Lst_Comp
    ''' only gate restore_Comp, which runs when the checked count equals a ManifestKeyHolder value
    ''' and asks for its own archive. Errors go to SessionState.ShowError with a prefix.
    ''' </summary>
    Private Sub btn_Restore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Restore.Click
        Try
            Dim Unzipflag As Boolean = ManifestKeyHolder.GetInt(502000) <> 0
            Dim compan_list As New Hashtable
            If Chk_AllCompRestore.Checked Then
                For i As Int32 = ManifestKeyHolder.GetInt(502008) To Lst_RestoreComp.Items.Count - ManifestKeyHolder.GetInt(502004) Step ManifestKeyHolder.GetInt(502020)
                    If Lst_RestoreComp.Items(i).Checked Then
                        ' Duplicate item text makes Hashtable.Add throw, which lands in the Catch
                        ' below before any restore starts.
                        compan_list.Add(Lst_RestoreComp.Items(i).Text.ToString, Lst_RestoreComp.Items(i).SubItems(ManifestKeyHolder.GetInt(502012)).Text.ToString)
                        Unzipflag = ManifestKeyHolder.GetInt(502016) <> 0
                    End If
                Next
                ' Same pattern as the backup methods: the flag changes once any row is checked,
                ' and if it ends True a prompt appears, one fixed row is checked and selected, and
                ' the restore stops.
                If Unzipflag Then
                    Dim Res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(571668), ManifestDataHolder.GetString2(280266), CType(ManifestKeyHolder.GetInt(502024), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(502028), MessageBoxIcon))
                    Lst_RestoreComp.Items(ManifestKeyHolder.GetInt(502032)).Checked = ManifestKeyHolder.GetInt(502036) <> 0
                    Lst_RestoreComp.Items(ManifestKeyHolder.GetInt(502040)).Selected = ManifestKeyHolder.GetInt(502044) <> 0
                    Exit Sub
                End If
                If XBRL.Type = ManifestKeyHolder.GetInt(502048) Then
                    SessionState.ShowError(ManifestDataHolder.GetString2(572227))
                    If compan_list.Count > ManifestKeyHolder.GetInt(502052) Then
                        ' On success the grids are rebuilt so restored companies appear, then the
                        ' restore group and both check boxes are reset. Assigning
                        ' Chk_AllCompRestore.Checked and Chk_AllBulk.Checked raises their
                        ' CheckedChanged handlers when the value changes; these can hide the group
                        ' or rerun restore_backupAllComp, and can check or clear every
                        ' Lst_RestoreComp row.
                        If obj_RemoteServer.Restore_AllComp_Server(compan_list) Then
                            SessionState.ShowError(ManifestDataHolder.GetString2(572284))
                            bindComapnyGrid()
                            bind_restore_CompGrid()
                            AppSettings.WaitForm.Close()
                            Dim uRes As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(572337), CType(ManifestKeyHolder.GetInt(502056), MsgBoxStyle), ManifestDataHolder.GetString2(280266))
                            Grpbox_Restore.Visible = ManifestKeyHolder.GetInt(502060) <> 0
                            Chk_AllCompRestore.Checked = ManifestKeyHolder.GetInt(502064) <> 0
                            Chk_AllBulk.Checked = ManifestKeyHolder.GetInt(502068) <> 0
                        End If
                    End If
                Else
                    ' restore_BacklupComp reads the checked rows of Lst_RestoreComp itself;
                    ' compan_list is not passed on.
                    restore_BacklupComp()
                End If
            Else
                For i As Int32 = ManifestKeyHolder.GetInt(502076) To Lst_Comp.Items.Count - ManifestKeyHolder.GetInt(502072) Step ManifestKeyHolder.GetInt(502088)
                    If Lst_Comp.Items(i).Checked Then
                        compan_list.Add(Lst_Comp.Items(i).Text.ToString, Lst_Comp.Items(i).SubItems(ManifestKeyHolder.GetInt(502080)).Text.ToString)
                        Unzipflag = ManifestKeyHolder.GetInt(502084) <> 0
                    End If
                Next
                If Unzipflag Then
                    Dim Res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(571668), ManifestDataHolder.GetString2(280266), CType(ManifestKeyHolder.GetInt(502092), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(502096), MessageBoxIcon))
                    Lst_Comp.Items(ManifestKeyHolder.GetInt(502100)).Checked = ManifestKeyHolder.GetInt(502104) <> 0
                    Lst_Comp.Items(ManifestKeyHolder.GetInt(502108)).Selected = ManifestKeyHolder.GetInt(502112) <> 0
                    Exit Sub
                End If
                ' Here the list serves only as a count: restore_Comp takes the company from the
                ' archive the user opens, not from the checked row.
                If compan_list.Count = ManifestKeyHolder.GetInt(502116) Then
                    restore_Comp()
                End If
            End If
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(572398) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restores one company from an archive the user picks, only when SessionState.HasAdminRights
    ''' is True. The server route hands the file bytes to obj_RemoteServer.RestoreComp and reports
    ''' the returned company name. The local route extracts the archive into a restore folder under
    ''' the data path, lets restore_BacklupOverwrite register the company and copy its files, and
    ''' deletes the folder. msgShowCount, set by restore_BacklupOverwrite, decides whether the
    ''' completion message appears.
    ''' </summary>
    Private Sub restore_Comp()
        Try
            If SessionState.HasAdminRights() Then
                Dim fileName As String
                Dim sOpen As New OpenFileDialog
                Try
                    sOpen.Filter = ManifestDataHolder.GetString2(348583)
                Catch ex As Exception
                End Try
                Dim result As DialogResult = sOpen.ShowDialog()
                ' A cancelled dialog leaves FileName empty, which ends the restore; the
                ' DialogResult itself is not tested.
                If sOpen.FileName.ToString = "" Then
                    Exit Sub
                End If
                fileName = sOpen.FileName
                If XBRL.Type = ManifestKeyHolder.GetInt(502124) Then
                    Dim compName As String = ""
                    ' Success needs a True return, a non-empty company name filled in by the call
                    ' and an empty AppSettings.LastMessage; And evaluates all three operands, and
                    ' a failure shows no message here.
                    If obj_RemoteServer.RestoreComp(IO.File.ReadAllBytes(fileName), compName, AppSettings.LastMessage, ManifestKeyHolder.GetInt(502128) <> 0) And compName <> "" And AppSettings.LastMessage = "" Then
                        bindComapnyGrid()
                        bind_restore_CompGrid()
                        Dim uRes As MsgBoxResult = MsgBox(compName & ManifestDataHolder.GetString2(280299), CType(ManifestKeyHolder.GetInt(502148), MsgBoxStyle), ManifestDataHolder.GetString2(280266))
                    End If
                Else
                    ' The restore folder is deleted and recreated so that files from an earlier
                    ' restore cannot be picked up by restore_BacklupOverwrite or
                    ' CopyRestoredFiles.
                    If IO.Directory.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596)) Then
                        IO.Directory.Delete(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596), ManifestKeyHolder.GetInt(502152) <> 0)
                        Dim DirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596))
                    Else
                        Dim DirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596))
                    End If
                    Try
                        ' The chosen archive is copied to a fixed name and then to a second fixed
                        ' name, and only the second copy is opened. A failed copy shows its
                        ' message and ends the restore.
                        IO.File.Copy(fileName, AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(285305), ManifestKeyHolder.GetInt(502156) <> 0)
                        IO.File.Copy(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(285305), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(285320), ManifestKeyHolder.GetInt(502160) <> 0)
                    Catch ex As Exception
                        Dim Res As DialogResult = MessageBox.Show(Trim(ex.Message))
                        Exit Sub
                    End Try
                    ' If the copied file cannot be read as a zip, ZipFile.Read throws and the
                    ' outer Catch shows the message in a MsgBox.
                    Dim zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(285320))
                    ' ExtractZipInto skips any entry whose path would resolve outside the restore
                    ' folder; files that already exist are handled by the
                    ' ExtractExistingFileAction read from ManifestKeyHolder.
                    ExtractZipInto(zip, AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596), CType(ManifestKeyHolder.GetInt(502164), Ionic.Zip.ExtractExistingFileAction))
                    zip.Dispose()
                    Try
                        ' This Catch shows errors from the folder delete and from anything
                        ' restore_BacklupOverwrite raises outside its own Try; errors inside that
                        ' Try are swallowed there.
                        restore_BacklupOverwrite()
                        IO.Directory.Delete(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596), ManifestKeyHolder.GetInt(502168) <> 0)
                    Catch ex As Exception
                        Dim Res As DialogResult = MessageBox.Show(Trim(ex.Message))
                    End Try
                    bindComapnyGrid()
                    bind_restore_CompGrid()
                    ' The message appears only when restore_BacklupOverwrite left msgShowCount at
                    ' the ManifestKeyHolder value; resetting it afterwards keeps the next restore
                    ' from reusing this state.
                    If msgShowCount = ManifestKeyHolder.GetInt(502172) Then
                        Dim uRes As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(572337), CType(ManifestKeyHolder.GetInt(502176), MsgBoxStyle), ManifestDataHolder.GetString2(280266))
                        msgShowCount = ManifestKeyHolder.GetInt(502180)
                    End If
                End If
            End If
        Catch ex As Exception
            Dim uRes As MsgBoxResult = MsgBox(ex.Message, CType(ManifestKeyHolder.GetInt(502184), MsgBoxStyle), ManifestDataHolder.GetString2(280266))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the list of companies in a bulk archive into Lst_RestoreComp so the user can choose
    ''' which to restore with btn_Restore_Click. The server route sends the file bytes to
    ''' obj_RemoteServer.Restore_BulkFileList_Server and reads codes and names back from
    ''' compan_list. The local route extracts the archive into the restore folder and lets
    ''' RestoreCompZipData read its list file. Chk_AllCompRestore_CheckedChanged calls this when
    ''' that box becomes checked.
    ''' </summary>
    Private Sub restore_backupAllComp()
        Try
            If SessionState.HasAdminRights() Then
                obj_RemoteServer = New RemoteClass.RemoteServer
                Dim filenames As String
                Dim sOpen As New OpenFileDialog
                Try
                    sOpen.Filter = ManifestDataHolder.GetString2(572431)
                Catch ex As Exception
                End Try
                Dim result As DialogResult = sOpen.ShowDialog()
                ' On cancel, the restore group and Chk_AllCompRestore are reset from
                ' ManifestKeyHolder. Changing Chk_AllCompRestore.Checked raises its handler again,
                ' which either calls back here or sets the group's visibility.
                If sOpen.FileName.ToString = "" Then
                    Grpbox_Restore.Visible = ManifestKeyHolder.GetInt(502192) <> 0
                    Chk_AllCompRestore.Checked = ManifestKeyHolder.GetInt(502196) <> 0
                    Exit Sub
                End If
                ' Chk_AllBulk is set before the list is refilled, so its CheckedChanged handler
                ' acts on the rows still shown from an earlier load, and the refill then clears
                ' them.
                Chk_AllBulk.Checked = ManifestKeyHolder.GetInt(502200) <> 0
                filenames = sOpen.FileName
                ' The wait form is created only after a file has been chosen, so the cancel path
                ' above has none to close.
                AppSettings.WaitForm = New frm_wait
                AppSettings.WaitForm.Show()
                Application.DoEvents()
                If XBRL.Type = ManifestKeyHolder.GetInt(502204) Then
                    Dim compan_list As New Hashtable
                    ' compan_list is filled by the call and read back afterwards. The list view is
                    ' rebuilt only when the call returns True and compan_list holds more entries
                    ' than a ManifestKeyHolder count.
                    If obj_RemoteServer.Restore_BulkFileList_Server(IO.File.ReadAllBytes(filenames), compan_list, AppSettings.LastMessage) Then
                        If compan_list.Count > ManifestKeyHolder.GetInt(502208) Then
                            Dim comp_row As DictionaryEntry
                            Dim i As Int32 = ManifestKeyHolder.GetInt(502212)
                            Grpbox_Restore.Visible = ManifestKeyHolder.GetInt(502216) <> 0
                            Lst_RestoreComp.Items.Clear()
                            ' Hashtable enumeration does not follow insertion order, so companies
                            ' may appear in any order. Items(i) reaches the item just added only
                            ' while i tracks that item's position after Clear.
                            For Each comp_row In compan_list
                                Dim itm As ListViewItem = Lst_RestoreComp.Items.Add(comp_row.Key.ToString.ToString)
                                Dim subItm As ListViewItem.ListViewSubItem = Lst_RestoreComp.Items(i).SubItems.Add(comp_row.Value.ToString.ToString)
                                i = i + ManifestKeyHolder.GetInt(502220)
                            Next
                        End If
                    End If
                Else
                    ' Deleting and recreating the restore folder keeps entries from a previous
                    ' archive out of the list file that RestoreCompZipData reads.
                    If IO.Directory.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596)) Then
                        IO.Directory.Delete(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596), ManifestKeyHolder.GetInt(502224) <> 0)
                        Dim DirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596))
                    Else
                        Dim DirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596))
                    End If
                    Try
                        ' Same two-step copy as restore_Comp, but a failure here also closes the
                        ' wait form this method has already shown.
                        IO.File.Copy(filenames, AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(285305), ManifestKeyHolder.GetInt(502228) <> 0)
                        IO.File.Copy(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(285305), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(285320), ManifestKeyHolder.GetInt(502232) <> 0)
                    Catch ex As Exception
                        AppSettings.WaitForm.Close()
                        Dim Res As DialogResult = MessageBox.Show(Trim(ex.Message))
                        Exit Sub
                    End Try
                    Dim zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(285320))
                    ExtractZipInto(zip, AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596), CType(ManifestKeyHolder.GetInt(502236), Ionic.Zip.ExtractExistingFileAction))
                    zip.Dispose()
                    Try
                        ' RestoreCompZipData reads the list file from the extracted folder;
                        ' afterwards a fixed data-path file named by ManifestDataHolder is
                        ' deleted, while the extracted folder itself stays in place.
                        RestoreCompZipData(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596))
                        IO.File.Delete(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(285638))
                    Catch ex As Exception
                        AppSettings.WaitForm.Close()
                        Dim Res As DialogResult = MessageBox.Show(Trim(ex.Message))
                    End Try
                End If
                AppSettings.WaitForm.Close()
            End If

        Catch ex As Exception
            AppSettings.WaitForm.Close()
            Dim uRes As MsgBoxResult = MsgBox(ex.Message, CType(ManifestKeyHolder.GetInt(502240), MsgBoxStyle), ManifestDataHolder.GetString2(280266))
        End Try
    End Sub

    ''' <summary>
    ''' Extracts only the entries whose full path stays inside targetFolder. basePath is the full
    ''' target path with trailing separators stripped and exactly one added back, so StartsWith
    ''' compares whole folder names. With target C:\Data\Restore, an entry sub\a.mdb resolves to
    ''' C:\Data\Restore\sub\a.mdb and is extracted; ..\b.mdb resolves to C:\Data\b.mdb and is
    ''' skipped; ..\RestoreOld\c resolves to C:\Data\RestoreOld\c and is also rejected because of
    ''' that trailing separator. Case is ignored, and skipped entries are dropped silently.
    ''' </summary>
    Private Sub ExtractZipInto(ByVal zip As Ionic.Zip.ZipFile, ByVal targetFolder As String, ByVal action As Ionic.Zip.ExtractExistingFileAction)
        Dim basePath As String = IO.Path.GetFullPath(targetFolder).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        For Each entry As Ionic.Zip.ZipEntry In zip
            Dim entryPath As String = IO.Path.GetFullPath(IO.Path.Combine(basePath, entry.FileName))
            If entryPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
                entry.Extract(targetFolder, action)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills Lst_RestoreComp from the list file in the extracted folder, one item per line, with
    ''' the company code as text and the name as sub-item. It parses the layout GetCompZipFileData
    ''' writes. Any error, such as a missing file, shows a MsgBox and leaves the list with the rows
    ''' read so far.
    ''' </summary>
    Private Sub RestoreCompZipData(ByVal filenames As String)
        Try
            Dim DbName, compCode, compName, allDbName As String
            Dim iRow As Int32 = ManifestKeyHolder.GetInt(502244)
            ' Grpbox_Restore visibility is set before the file is opened, so it applies even when
            ' reading fails.
            Grpbox_Restore.Visible = ManifestKeyHolder.GetInt(502248) <> 0
            Lst_RestoreComp.Items.Clear()
            Dim Reader As New IO.StreamReader(filenames & ManifestDataHolder.GetString2(327958))
            ' StreamReader.Peek returns -1 at the end of the stream; the bound it is compared with
            ' comes from ManifestKeyHolder.
            Do While Reader.Peek >= ManifestKeyHolder.GetInt(502288)
                DbName = String.Empty
                DbName = Reader.ReadLine
                ' allDbName is the line with its ends cut by Mid using ManifestKeyHolder offsets.
                ' compCode is one piece of the line split on a ManifestKeyHolder character.
                ' compName starts a ManifestKeyHolder offset after the first separator in
                ' allDbName, so it begins past the first field the writer put on the line.
                allDbName = Mid(DbName.ToString, ManifestKeyHolder.GetInt(502252), Len(DbName.ToString) - ManifestKeyHolder.GetInt(502256))
                Dim firstPart As String = Mid(DbName.ToString, ManifestKeyHolder.GetInt(502260), InStr(DbName, ManifestDataHolder.GetString2(285665)))
                compCode = Trim(DbName.Split(ChrW(ManifestKeyHolder.GetInt(502272)))(ManifestKeyHolder.GetInt(502276)))
                compName = Mid(allDbName, InStr(allDbName, ManifestDataHolder.GetString2(285665)) + ManifestKeyHolder.GetInt(502280))
                Dim itm As ListViewItem = Lst_RestoreComp.Items.Add(Trim(compCode))
                Dim subItm As ListViewItem.ListViewSubItem = Lst_RestoreComp.Items(iRow).SubItems.Add(Trim(compName))
                iRow = iRow + ManifestKeyHolder.GetInt(502284)
            Loop
            Reader.Close()
        Catch ex As Exception
            Dim uRes As MsgBoxResult = MsgBox(ex.Message, CType(ManifestKeyHolder.GetInt(502292), MsgBoxStyle), Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the checked rows of Lst_RestoreComp from files already extracted. A first pass
    ''' tests whether CheckCompanieExsist finds any checked name other than AppSettings.ServerName,
    ''' which chooses between two prompts. The answer then decides, per company, whether files go to
    ''' the existing code found by name or to a new code from GetNextCompanyCode with a row inserted
    ''' through obj_RemoteServer. On completion the grids are rebuilt, the message shown and the
    ''' restore controls reset.
    ''' </summary>
    Private Sub restore_BacklupComp()
        Dim Unzipflag As Boolean = ManifestKeyHolder.GetInt(502296) <> 0
        obj_RemoteServer = New RemoteClass.RemoteServer
        Dim newCode As Int32
        Dim Res As MsgBoxResult
        For iRow As Int32 = ManifestKeyHolder.GetInt(502304) To Lst_RestoreComp.Items.Count - ManifestKeyHolder.GetInt(502300) Step ManifestKeyHolder.GetInt(502328)
            If Lst_RestoreComp.Items(iRow).Checked Then
                ' And evaluates both operands, so CheckCompanieExsist queries obj_RemoteServer
                ' even for a name equal to AppSettings.ServerName.
                If CheckCompanieExsist(Trim(Lst_RestoreComp.Items(iRow).SubItems(ManifestKeyHolder.GetInt(502308)).Text).ToString) And AppSettings.ServerName.ToString <> Trim(Lst_RestoreComp.Items(iRow).SubItems(ManifestKeyHolder.GetInt(502312)).Text).ToString Then
                    Unzipflag = ManifestKeyHolder.GetInt(502324) <> 0
                End If
            End If
        Next
        If Unzipflag Then
            Res = MsgBox(ManifestDataHolder.GetString2(572488), CType(ManifestKeyHolder.GetInt(502332), MsgBoxStyle), ManifestDataHolder.GetString2(280266))
        Else
            Res = MsgBox(ManifestDataHolder.GetString2(572589), CType(ManifestKeyHolder.GetInt(502336), MsgBoxStyle), ManifestDataHolder.GetString2(280266))
        End If
        ' An answer equal to this ManifestKeyHolder value ends the method without any work; the
        ' two answers tested below decide what happens to each company.
        If Res <> ManifestKeyHolder.GetInt(502340) Then
            AppSettings.WaitForm = New frm_wait
            AppSettings.WaitForm.Show()
            Application.DoEvents()
            ' cn is opened only for the name lookups made through OleDbDataAdapter; the inserts,
            ' existence checks and file copies do not use it.
            cn = New OleDbConnection(ManifestDataHolder.GetString2(57823) & AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108691))
            Try
                cn.Open()
                For iRow As Int32 = ManifestKeyHolder.GetInt(502348) To Lst_RestoreComp.Items.Count - ManifestKeyHolder.GetInt(502344) Step ManifestKeyHolder.GetInt(502476)
                    If Lst_RestoreComp.Items(iRow).Checked Then
                        If Res = ManifestKeyHolder.GetInt(502352) Then
                            ' Single quotes in the name are doubled so it stays one SQL string
                            ' literal; for example A's Ltd becomes A''s Ltd.
                            Dim adapter As New OleDbDataAdapter(ManifestDataHolder.GetString2(285755) & Trim(Lst_RestoreComp.Items(iRow).SubItems(ManifestKeyHolder.GetInt(502356)).Text).ToString.Replace("'", "''") & ManifestDataHolder.GetString2(12688), cn)
                            Dim compTable As New DataTable
                            Dim filled As Integer = adapter.Fill(compTable)
                            If CheckCompanieExsist(Trim(Lst_RestoreComp.Items(iRow).SubItems(ManifestKeyHolder.GetInt(502360)).Text).ToString) And AppSettings.ServerName.ToString <> Trim(Lst_RestoreComp.Items(iRow).SubItems(ManifestKeyHolder.GetInt(502364)).Text).ToString Then
                                ' The existing code is the first row's cell at a ManifestKeyHolder
                                ' column, read through Val, so text such as 12x gives 12 and
                                ' non-numeric text gives 0. If the lookup returned no rows, Rows
                                ' indexing throws and the empty Catch below ends the loop for the
                                ' remaining companies.
                                newCode = CInt(Val(compTable.Rows(ManifestKeyHolder.GetInt(502376))(ManifestKeyHolder.GetInt(502380)).ToString))
                                ' The old code is the restore row's item text read with CInt, so a
                                ' non-numeric code also throws into the empty Catch.
                                Dim filesCopied As Boolean = CopyCompanyFiles(CInt(Trim(Lst_RestoreComp.Items(iRow).Text).ToString), newCode)
                                Dim queryCopied As Boolean = CopyQueryFiles(CInt(Trim(Lst_RestoreComp.Items(iRow).Text).ToString), newCode)
                                msgShowCount = ManifestKeyHolder.GetInt(502384)
                                Unzipflag = ManifestKeyHolder.GetInt(502388) <> 0
                            Else
                                ' A name that is not found, or that equals AppSettings.ServerName,
                                ' gets a new code and an inserted row before its files are copied
                                ' under that code.
                                newCode = GetNextCompanyCode()
                                Dim result As Object = obj_RemoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(285868) & CStr(newCode) & ManifestDataHolder.GetString2(286000) & Trim(Lst_RestoreComp.Items(iRow).SubItems(ManifestKeyHolder.GetInt(502412)).Text).ToString.Replace("'", "''") & ManifestDataHolder.GetString2(286016), AppSettings.LastMessage, Nothing)
                                Dim filesCopied As Boolean = CopyCompanyFiles(CInt(Trim(Lst_RestoreComp.Items(iRow).Text).ToString), newCode)
                                Dim queryCopied As Boolean = CopyQueryFiles(CInt(Trim(Lst_RestoreComp.Items(iRow).Text).ToString), newCode)
                                msgShowCount = ManifestKeyHolder.GetInt(502420)
                                Unzipflag = ManifestKeyHolder.GetInt(502424) <> 0
                            End If
                        ElseIf Res = ManifestKeyHolder.GetInt(502428) Then
                            ' The second answer creates a new company for every checked row, and
                            ' its insert text repeats the new code after the name, unlike the
                            ' insert in the branch above.
                            newCode = GetNextCompanyCode()
                            Dim result As Object = obj_RemoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(285868) & CStr(newCode) & ManifestDataHolder.GetString2(286000) & Trim(Lst_RestoreComp.Items(iRow).SubItems(ManifestKeyHolder.GetInt(502452)).Text).ToString.Replace("'", "''") & ManifestDataHolder.GetString2(147960) & CStr(newCode) & ManifestDataHolder.GetString2(286005), AppSettings.LastMessage, Nothing)
                            Dim filesCopied As Boolean = CopyCompanyFiles(CInt(Trim(Lst_RestoreComp.Items(iRow).Text).ToString), newCode)
                            Dim queryCopied As Boolean = CopyQueryFiles(CInt(Trim(Lst_RestoreComp.Items(iRow).Text).ToString), newCode)
                            msgShowCount = ManifestKeyHolder.GetInt(502468)
                            Unzipflag = ManifestKeyHolder.GetInt(502472) <> 0
                        End If
                    End If
                Next
                ' The completion work needs both msgShowCount and Unzipflag at their
                ' ManifestKeyHolder values, which the copy branches set after each company.
                If msgShowCount = ManifestKeyHolder.GetInt(502480) And Unzipflag = (ManifestKeyHolder.GetInt(502484) <> 0) Then
                    bindComapnyGrid()
                    bind_restore_CompGrid()
                    AppSettings.WaitForm.Close()
                    Dim uRes As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(572337), CType(ManifestKeyHolder.GetInt(502488), MsgBoxStyle), ManifestDataHolder.GetString2(280266))
                    msgShowCount = ManifestKeyHolder.GetInt(502492)
                    Grpbox_Restore.Visible = ManifestKeyHolder.GetInt(502496) <> 0
                    Chk_AllCompRestore.Checked = ManifestKeyHolder.GetInt(502500) <> 0
                    Chk_AllBulk.Checked = ManifestKeyHolder.GetInt(502504) <> 0
                    Try
                        If IO.Directory.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596)) Then
                            ' Directory.Delete without the recursive flag removes only an empty
                            ' folder; otherwise the error is ignored and the folder remains.
                            IO.Directory.Delete(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596))
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Catch ex As Exception
            Finally
                ' The wait form and cn are closed however the loop ends, because errors inside it
                ' are swallowed by the empty Catch.
                AppSettings.WaitForm.Close()
                cn.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Registers the one company described by a list file under the data path and copies its
    ''' extracted files. The whole file is read as one text and parsed as a single record. If
    ''' CheckCompanieExsist finds the name and it is not AppSettings.ServerName, the user chooses
    ''' between the existing company's code and a new one; otherwise a new code is created without
    ''' asking. New codes come from GetNextCompanyCodeLocal, and each branch sets msgShowCount for
    ''' restore_Comp. All errors are swallowed.
    ''' </summary>
    Private Sub restore_BacklupOverwrite()
        ' cn serves the name lookup in the branch that keeps the existing code;
        ' GetNextCompanyCodeLocal uses a separate connection.
        cn = New OleDbConnection(ManifestDataHolder.GetString2(57823) & AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108691))
        Try
            cn.Open()
            Dim fileText As String = IO.File.ReadAllText(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(285638))
            Dim compCode, compName As String
            Dim newCode As Int32
            Dim Res As MsgBoxResult
            Dim allDbName As String = Mid(fileText.ToString, ManifestKeyHolder.GetInt(502508), Len(fileText.ToString) - ManifestKeyHolder.GetInt(502512))
            Dim firstPart As String = Mid(fileText.ToString, ManifestKeyHolder.GetInt(502516), InStr(fileText, ManifestDataHolder.GetString2(285665)))
            ' compCode and compName are cut from the text the same way RestoreCompZipData cuts
            ' each line. CInt(compCode) below throws for non-numeric text, and the Catch then
            ' drops the whole restore without a message.
            compCode = Trim(fileText.Split(ChrW(ManifestKeyHolder.GetInt(502528)))(ManifestKeyHolder.GetInt(502532)))
            compName = Mid(allDbName, InStr(allDbName, ManifestDataHolder.GetString2(285665)) + ManifestKeyHolder.GetInt(502536))
            If CheckCompanieExsist(compName) And AppSettings.ServerName.ToString <> compName.ToString Then
                Res = MsgBox(ManifestDataHolder.GetString2(572488), CType(ManifestKeyHolder.GetInt(502548), MsgBoxStyle), ManifestDataHolder.GetString2(280266))
                ' If the answer matches neither ManifestKeyHolder value, nothing is copied and
                ' msgShowCount keeps its old value.
                If Res = ManifestKeyHolder.GetInt(502552) Then
                    Dim adapter As New OleDbDataAdapter(ManifestDataHolder.GetString2(285755) & compName.Replace("'", "''") & ManifestDataHolder.GetString2(12688), cn)
                    Dim compTable As New DataTable
                    Dim filled As Integer = adapter.Fill(compTable)
                    ' The first cell of the lookup is taken as the existing code through Val; an
                    ' empty result makes Rows indexing throw and ends the method in the empty
                    ' Catch.
                    newCode = CInt(Val(compTable.Rows(ManifestKeyHolder.GetInt(502556))(ManifestKeyHolder.GetInt(502560)).ToString))
                    Dim filesCopied As Boolean = CopyRestoredFiles(CInt(compCode), newCode)
                    Dim queryCopied As Boolean = CopyRestoredQueryFiles(CInt(compCode), newCode)
                    msgShowCount = ManifestKeyHolder.GetInt(502564)
                ElseIf Res = ManifestKeyHolder.GetInt(502568) Then
                    newCode = GetNextCompanyCodeLocal()
                    ' This insert text repeats the new code after the name, while the insert in
                    ' the Else branch below uses a different ending; both double the single quotes
                    ' in the name.
                    Dim result As Object = obj_RemoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(285868) & CStr(newCode) & ManifestDataHolder.GetString2(286000) & compName.Replace("'", "''") & ManifestDataHolder.GetString2(147960) & CStr(newCode) & ManifestDataHolder.GetString2(286005), AppSettings.LastMessage, Nothing)
                    Dim filesCopied As Boolean = CopyRestoredFiles(CInt(compCode), newCode)
                    Dim queryCopied As Boolean = CopyRestoredQueryFiles(CInt(compCode), newCode)
                    msgShowCount = ManifestKeyHolder.GetInt(502604)
                End If
            Else
                ' A name that is not found, or equals AppSettings.ServerName, gets a new code and
                ' an inserted row without any prompt.
                newCode = GetNextCompanyCodeLocal()
                Dim result As Object = obj_RemoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(285868) & CStr(newCode) & ManifestDataHolder.GetString2(286000) & compName.Replace("'", "''") & ManifestDataHolder.GetString2(286016), AppSettings.LastMessage, Nothing)
                Dim filesCopied As Boolean = CopyRestoredFiles(CInt(compCode), newCode)
                Dim queryCopied As Boolean = CopyRestoredQueryFiles(CInt(compCode), newCode)
                msgShowCount = ManifestKeyHolder.GetInt(502632)
            End If
        Catch ex As Exception
        Finally
            cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs a scalar query for the name, embedded with doubled single quotes, and passes the result
    ''' through SessionState.Clean. Non-empty text sets exists to one ManifestKeyHolder flag, and
    ''' empty text sets it to another. If the query throws, exists keeps the Boolean default False,
    ''' so a failure reads as "not found" and callers go on to create a new company.
    ''' </summary>
    Private Function CheckCompanieExsist(ByVal compName As String) As Boolean
        Dim exists As Boolean
        Try
            If SessionState.Clean(obj_RemoteServer.executeScalarNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(286288) & compName.Replace("'", "''") & ManifestDataHolder.GetString2(286381), AppSettings.LastMessage, Nothing)).ToString <> "" Then
                exists = ManifestKeyHolder.GetInt(502640) <> 0
            Else
                exists = ManifestKeyHolder.GetInt(502644) <> 0
            End If
        Catch ex As Exception
        End Try
        Return exists
    End Function

    ''' <summary>
    ''' Copies a company's files, named by oldCode and a set of suffixes, into data-path files named
    ''' by newCode, overwriting according to ManifestKeyHolder flags. Each source is copied only if
    ''' it exists, so a company with fewer files copies fewer. The first failing copy skips all
    ''' later ones and returns the failure flag. The suffix-to-target pairs are the ones
    ''' CopyRestoredFiles uses for its fixed-name copies, so both restore routes produce the same
    ''' newCode file names.
    ''' </summary>
    Private Function CopyCompanyFiles(ByVal oldCode As Int32, ByVal newCode As Int32) As Boolean
        Dim result As Boolean
        Try
            ' Sources sit in a fixed subfolder of the data path and share one prefix, then
            ' oldCode, then a suffix; targets use a per-suffix prefix, then newCode, then one
            ' common ending text.
            Dim srcFolder As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(572644)
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(45517)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(45517), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108621) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502648) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286429)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286429), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108650) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502652) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286491)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286491), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287380) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502656) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286553)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286553), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287421) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502660) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286615)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286615), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287462) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502664) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286677)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286677), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287503) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502668) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286739)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286739), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287544) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502672) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286801)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286801), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287585) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502676) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286863)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286863), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287626) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502680) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286925)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286925), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287667) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502684) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286987)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(286987), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287708) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502688) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(287049)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(287049), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287749) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502692) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(287111)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(287111), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287790) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502696) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(287173)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(287173), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287831) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502700) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(287235)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(287235), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287872) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502704) <> 0)
            End If
            If IO.File.Exists(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(287297)) Then
                FsO.CopyFile(srcFolder & ManifestDataHolder.GetString2(90135) & CStr(oldCode) & ManifestDataHolder.GetString2(287297), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287913) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(502708) <> 0)
            End If
            result = ManifestKeyHolder.GetInt(502712) <> 0
        Catch ex As Exception
            result = ManifestKeyHolder.GetInt(502716) <> 0
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Copies two fixed data-path files into a folder named after newCode, which uses the same
    ''' prefix and file names backup_Comp reads when it stages these files. The sources do not
    ''' depend on oldCode, so every restored company receives the same two files. A
    ''' ManifestKeyHolder flag is returned for success and another for any failure.
    ''' </summary>
    Private Function CopyQueryFiles(ByVal oldCode As Int32, ByVal newCode As Int32) As Boolean
        Dim result As Boolean
        Try
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287954)) Then
                ' Directory.CreateDirectory does nothing when the folder exists, so the first file
                ' creates it without a test; the second file tests first because it may be the
                ' only one present.
                Dim DirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & CStr(newCode))
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287954), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & CStr(newCode) & ManifestDataHolder.GetString2(288018), ManifestKeyHolder.GetInt(502720) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(288033)) Then
                If Not IO.Directory.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & CStr(newCode)) Then
                    Dim DirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & CStr(newCode))
                End If
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(288033), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & CStr(newCode) & ManifestDataHolder.GetString2(288076), ManifestKeyHolder.GetInt(502724) <> 0)
            End If
            result = ManifestKeyHolder.GetInt(502728) <> 0
        Catch ex As Exception
            result = ManifestKeyHolder.GetInt(502732) <> 0
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Copies the extracted files for oldCode into the data path under newCode. The loop scans the
    ''' restore folder's top-level files. A file matches when its lower-cased path contains a marker
    ''' plus oldCode and its path contains one of the suffixes; the first matching suffix wins,
    ''' since the tests form an ElseIf chain. The suffix test is case-sensitive, while the code test
    ''' is not. Fixed-name files are copied afterwards.
    ''' </summary>
    Private Function CopyRestoredFiles(ByVal oldCode As Int32, ByVal newCode As Int32) As Boolean
        Dim result As Boolean
        Try
            Dim files() As String = IO.Directory.GetFiles(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(158596))
            For Each filePath As String In files
                ' Contains also matches longer codes: with oldCode 12, a file carrying the marker
                ' followed by 125 passes this test too.
                If filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(286429)) Then
                    ' The target keeps everything after the first delimiter in the full path,
                    ' prefixed by a target name and newCode, then Mid trims its end by a
                    ' ManifestKeyHolder length. InStr searches the whole path, directories
                    ' included, so the delimiter must not occur in the data path for the kept part
                    ' to start in the file name.
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(286450) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(502764))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(502768), Len(target) - ManifestKeyHolder.GetInt(502772)), ManifestKeyHolder.GetInt(502776) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(286491)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(286512) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(502804))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(502808), Len(target) - ManifestKeyHolder.GetInt(502812)), ManifestKeyHolder.GetInt(502816) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(286553)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(286574) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(502844))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(502848), Len(target) - ManifestKeyHolder.GetInt(502852)), ManifestKeyHolder.GetInt(502856) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(286615)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(286636) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(502884))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(502888), Len(target) - ManifestKeyHolder.GetInt(502892)), ManifestKeyHolder.GetInt(502896) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(286677)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(286698) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(502924))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(502928), Len(target) - ManifestKeyHolder.GetInt(502932)), ManifestKeyHolder.GetInt(502936) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(286739)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(286760) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(502964))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(502968), Len(target) - ManifestKeyHolder.GetInt(502972)), ManifestKeyHolder.GetInt(502976) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(286801)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(286822) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(503004))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(503008), Len(target) - ManifestKeyHolder.GetInt(503012)), ManifestKeyHolder.GetInt(503016) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(286863)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(286884) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(503044))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(503048), Len(target) - ManifestKeyHolder.GetInt(503052)), ManifestKeyHolder.GetInt(503056) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(286925)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(286946) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(503084))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(503088), Len(target) - ManifestKeyHolder.GetInt(503092)), ManifestKeyHolder.GetInt(503096) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(286987)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287008) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(503124))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(503128), Len(target) - ManifestKeyHolder.GetInt(503132)), ManifestKeyHolder.GetInt(503136) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(287049)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287070) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(503164))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(503168), Len(target) - ManifestKeyHolder.GetInt(503172)), ManifestKeyHolder.GetInt(503176) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(287111)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287132) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(503204))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(503208), Len(target) - ManifestKeyHolder.GetInt(503212)), ManifestKeyHolder.GetInt(503216) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(287173)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287194) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(503244))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(503248), Len(target) - ManifestKeyHolder.GetInt(503252)), ManifestKeyHolder.GetInt(503256) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(287235)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287256) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(503284))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(503288), Len(target) - ManifestKeyHolder.GetInt(503292)), ManifestKeyHolder.GetInt(503296) <> 0)
                ElseIf filePath.ToLower.Contains(ManifestDataHolder.GetString2(286418) & CStr(oldCode)) And filePath.Contains(ManifestDataHolder.GetString2(287297)) Then
                    Dim target As String = AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287318) & CStr(newCode) & ManifestDataHolder.GetString2(59025) & Mid(filePath, InStr(filePath, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(503324))
                    FsO.CopyFile(filePath, Mid(target, ManifestKeyHolder.GetInt(503328), Len(target) - ManifestKeyHolder.GetInt(503332)), ManifestKeyHolder.GetInt(503336) <> 0)
                End If
            Next
            ' These fixed-name copies use the same suffix-to-target pairs as CopyCompanyFiles,
            ' with a different source prefix and no subfolder.
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286429)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286429), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108650) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503344) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286491)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286491), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287380) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503348) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286553)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286553), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287421) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503352) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286615)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286615), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287462) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503356) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286677)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286677), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287503) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503360) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286739)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286739), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287544) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503364) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286801)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286801), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287585) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503368) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286863)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286863), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287626) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503372) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286925)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286925), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287667) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503376) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286987)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(286987), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287708) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503380) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(287049)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(287049), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287749) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503384) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(287111)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(287111), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287790) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503388) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(287173)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(287173), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287831) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503392) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(287235)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(287235), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287872) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503396) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(287297)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(287297), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287913) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503400) <> 0)
            End If
            ' The last fixed-name copy writes to the same target as the first copy in
            ' CopyCompanyFiles, with the common ending text as the source suffix.
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(45517)) Then
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287359) & CStr(oldCode) & ManifestDataHolder.GetString2(45517), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108621) & CStr(newCode) & ManifestDataHolder.GetString2(45517), ManifestKeyHolder.GetInt(503404) <> 0)
            End If
            result = ManifestKeyHolder.GetInt(503408) <> 0
        Catch ex As Exception
            result = ManifestKeyHolder.GetInt(503412) <> 0
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Performs the same two copies as CopyQueryFiles into the newCode folder, with its own
    ''' ManifestKeyHolder overwrite flags; oldCode does not affect the result.
    ''' </summary>
    Private Function CopyRestoredQueryFiles(ByVal oldCode As Int32, ByVal newCode As Int32) As Boolean
        Dim result As Boolean
        Try
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287954)) Then
                Dim DirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & CStr(newCode))
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287954), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & CStr(newCode) & ManifestDataHolder.GetString2(288018), ManifestKeyHolder.GetInt(503416) <> 0)
            End If
            If IO.File.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(288033)) Then
                If Not IO.Directory.Exists(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & CStr(newCode)) Then
                    Dim DirInfo As IO.DirectoryInfo = IO.Directory.CreateDirectory(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & CStr(newCode))
                End If
                FsO.CopyFile(AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(288033), AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(287993) & CStr(newCode) & ManifestDataHolder.GetString2(288076), ManifestKeyHolder.GetInt(503420) <> 0)
            End If
            result = ManifestKeyHolder.GetInt(503424) <> 0
        Catch ex As Exception
            result = ManifestKeyHolder.GetInt(503428) <> 0
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Works out the next company code through obj_RemoteServer. After re-initialising its
    ''' connection to the data-path database, it runs one query and, when rows come back, adds a
    ''' ManifestKeyHolder step to the first cell; a first cell of 57 gives 57 plus that step. With
    ''' no rows, the starting value from ManifestKeyHolder is returned. CInt throws on non-numeric
    ''' text; that error and any other go to SessionState.ShowError, and the current value is
    ''' returned.
    ''' </summary>
    Private Function GetNextCompanyCode() As Int32
        Dim code As Int32
        Try
            Dim codeDataset As New DataSet
            code = ManifestKeyHolder.GetInt(503432)
            obj_RemoteServer.InitialiseConn(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(57823) & AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108691), AppPaths2.GetDataPath(), ManifestKeyHolder.GetInt(503436))
            obj_RemoteServer.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(572657), AppSettings.LastMessage, codeDataset, ManifestDataHolder.GetString2(115760))
            If codeDataset.Tables(ManifestKeyHolder.GetInt(503440)).Rows.Count > ManifestKeyHolder.GetInt(503444) Then
                code = CInt(codeDataset.Tables(ManifestKeyHolder.GetInt(503448)).Rows(ManifestKeyHolder.GetInt(503452))(ManifestKeyHolder.GetInt(503456)).ToString) + ManifestKeyHolder.GetInt(503460)
            End If
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(572754) & ex.Message)
        End Try
        Return code
    End Function

    ''' <summary>
    ''' Local counterpart of GetNextCompanyCode, used by restore_BacklupOverwrite. It opens its own
    ''' connection rather than cn, so it can run while cn is open. A column of the first row, chosen
    ''' by ManifestKeyHolder, is read through Val and a ManifestKeyHolder constant is added before
    ''' CInt rounds. Val("57") is 57 and Val("") is 0, so an empty cell yields just the constant.
    ''' Reader and connection are closed in Finally.
    ''' </summary>
    Private Function GetNextCompanyCodeLocal() As Int32
        Dim reader As OleDbDataReader = Nothing
        Dim code As Int32
        Dim codeCon As New OleDbConnection(ManifestDataHolder.GetString2(57823) & AppPaths2.GetDataPath() & ManifestDataHolder.GetString2(108691))
        code = ManifestKeyHolder.GetInt(503464)
        Try
            If codeCon.State = ConnectionState.Closed Then
                codeCon.Open()
            End If
            ' The shared Comd field is replaced here, so its command text and connection belong to
            ' this call only.
            Comd = New OleDbCommand
            Comd.CommandText = ManifestDataHolder.GetString2(288095)
            Comd.Connection = codeCon
            reader = Comd.ExecuteReader
            If reader.Read Then
                code = CInt(Val(reader(ManifestKeyHolder.GetInt(503468)).ToString) + ManifestKeyHolder.GetConstant(503472))
            End If
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(572777) & CStr(code))
        Finally
            If reader IsNot Nothing Then
                reader.Close()
            End If
            codeCon.Close()
        End Try
        Return code
    End Function

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub Lst_Comp_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles Lst_Comp.ItemChecked
        Dim chkRow As Boolean = e.Item.Checked
    End Sub

    ''' <summary>
    ''' Checks or clears every Lst_Comp row using each branch's ManifestKeyHolder flag. Every change
    ''' raises Lst_Comp.ItemChecked, and btn_Backup_Click later counts these checks to choose
    ''' between single and multi-company backup.
    ''' </summary>
    Private Sub Chk_AllComp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chk_AllComp.CheckedChanged
        If Chk_AllComp.Checked Then
            For row As Int32 = ManifestKeyHolder.GetInt(503484) To Lst_Comp.Items.Count - ManifestKeyHolder.GetInt(503480) Step ManifestKeyHolder.GetInt(503492)
                Me.Lst_Comp.Items(row).Checked = ManifestKeyHolder.GetInt(503488) <> 0
            Next
        Else
            For row As Int32 = ManifestKeyHolder.GetInt(503500) To Lst_Comp.Items.Count - ManifestKeyHolder.GetInt(503496) Step ManifestKeyHolder.GetInt(503508)
                Me.Lst_Comp.Items(row).Checked = ManifestKeyHolder.GetInt(503504) <> 0
            Next

        End If
    End Sub

    ''' <summary>
    ''' Checking the box starts restore_backupAllComp to load an archive's company list; clearing it
    ''' sets Grpbox_Restore visibility from ManifestKeyHolder. The restore methods assign this box
    ''' themselves, so this handler can run while they are still executing.
    ''' </summary>
    Private Sub Chk_AllCompRestore_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_AllCompRestore.CheckedChanged
        Try
            If Chk_AllCompRestore.Checked Then
                restore_backupAllComp()
            Else
                Grpbox_Restore.Visible = ManifestKeyHolder.GetInt(503512) <> 0
            End If
        Catch ex As Exception
            Dim res As DialogResult = MessageBox.Show(Trim(ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Checks or clears every Lst_RestoreComp row. restore_backupAllComp and the restore completion
    ''' code assign this box, so the rows change as a side effect whenever those assignments change
    ''' its value.
    ''' </summary>
    Private Sub Chk_AllBulk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_AllBulk.CheckedChanged
        If Chk_AllBulk.Checked Then
            For row As Int32 = ManifestKeyHolder.GetInt(503520) To Lst_RestoreComp.Items.Count - ManifestKeyHolder.GetInt(503516) Step ManifestKeyHolder.GetInt(503528)
                Me.Lst_RestoreComp.Items(row).Checked = ManifestKeyHolder.GetInt(503524) <> 0
            Next
        Else
            For row As Int32 = ManifestKeyHolder.GetInt(503536) To Lst_RestoreComp.Items.Count - ManifestKeyHolder.GetInt(503532) Step ManifestKeyHolder.GetInt(503544)
                Me.Lst_RestoreComp.Items(row).Checked = ManifestKeyHolder.GetInt(503540) <> 0
            Next
        End If
    End Sub

    ''' <summary>
    ''' Selects and colours the Lst_Comp rows whose sub-item contains the search text, lower-casing
    ''' both sides so case is ignored. An empty search matches every row, because Contains with an
    ''' empty string returns True. A non-empty match gets the ListItemColorProvider colour; a row
    ''' that does not match gets the other Selected flag and the ColorFactory3 colour. Errors are
    ''' swallowed.
    ''' </summary>
    Private Sub filter_Comp()
        Try

            Dim row11 As Int32 = ManifestKeyHolder.GetInt(503548)
            For row As Int32 = ManifestKeyHolder.GetInt(503556) To Lst_Comp.Items.Count - ManifestKeyHolder.GetInt(503552) Step ManifestKeyHolder.GetInt(503588)
                If Me.Lst_Comp.Items(row).SubItems(ManifestKeyHolder.GetInt(503560)).Text.ToLower.Contains(txt_search.Text.ToLower) Then
                    Lst_Comp.Items(row).Selected = ManifestKeyHolder.GetInt(503564) <> 0
                    If txt_search.Text = "" Then
                        ' With an empty search, every row gets the ColorFactory3 colour back,
                        ' clearing highlights left by an earlier search.
                        Lst_Comp.Items(row).SubItems(ManifestKeyHolder.GetInt(503572)).BackColor = ColorFactory3.GetColor()
                    Else
                        If row11 = 0 Then
                            row11 = row
                        End If
                        Lst_Comp.Items(row).SubItems(ManifestKeyHolder.GetInt(503576)).BackColor = ListItemColorProvider.GetColor()
                    End If

                Else
                    Lst_Comp.Items(row).Selected = ManifestKeyHolder.GetInt(503580) <> 0
                    Lst_Comp.Items(row).SubItems(ManifestKeyHolder.GetInt(503584)).BackColor = ColorFactory3.GetColor()
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only the key code read from ManifestKeyHolder runs the filter, so ordinary typing in the box
    ''' does not filter again on each key.
    ''' </summary>
    Private Sub txt_search_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_search.KeyDown
        If e.KeyCode = ManifestKeyHolder.GetInt(503592) Then
            filter_Comp()
        End If
    End Sub
End Class
