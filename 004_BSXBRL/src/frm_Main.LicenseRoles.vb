' Runs the form's license check on a background worker and builds the explicit-table menus from a
' shared dataset. The license check tries an online license-period query first. It falls back to a
' local database record when the internet is unavailable, when the service returns one particular
' value, or when the online call fails. CheckLicense sets _isRegistered, which
' OnRegistrationCheckCompleted reads to start tmr_Registration. Before showing a dialog it
' disables tmr_Exit, whose Tick ends the process. FillExplicitTables loads ds_AllTables once, adds
' a decompressed role table, copies matching role rows and builds menus through
' GetRoleDisplayName, which caches names in ht_Roles.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Threading
Imports App

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Worker body with two paths joined by labels: CheckViaRegnet for the service query and
    ''' CheckOffline for the local record; each path ends with Exit Try so the other is not run
    ''' afterwards.
    ''' </summary>
    Private Sub CheckLicense(sender As Object, e As DoWorkEventArgs) Handles bkw_Registration.DoWork
        Dim dsSR As DataSet = Nothing
        Dim ShowRegDialog As Integer
        Dim DT As Double
        Dim RegisterPeriods As Integer
        Dim dsReg As DataSet = Nothing
        Try

            Dim RegistrationID As String = XBRL.RegistrationID
            Dim CDKeyEnteredByUser As String = XBRL.CDKeyFull

            ' Online is tried first; without internet, control falls straight through to the
            ' offline label.
            If SessionState.IsInternetAvailable() Then
                GoTo CheckViaRegnet
            End If

CheckOffline:
            ' The offline path only continues for an installation activated for all years;
            ' otherwise the method returns with _isRegistered unchanged.
            If Not XBRL.IsActivatedForAllYears Then
                Exit Try
            End If

            SessionState.ShowError("CD key Found in XBRL class")

            Dim ConString As String = "ClientData.mdf"
            Dim ServerPath As String = CommonFunction.AppDataPath & "\" & ConString
            Dim connstring As String = ManifestDataHolder.GetString2(57823) & ServerPath

            ' Opens ClientData.mdf under the app data folder before reading its template row.
            _remoteServer.InitialiseConn(AppSettings.Connection, connstring, CommonFunction.AppDataPath, 65532)
            _remoteServer.GetDataSet(AppSettings.Connection, "SELECT * FROM PrjTemplateMain  WHERE SrNo = 1 ", AppSettings.ConnectionStatus, dsSR, "PrjTemplateMain")

            ' These nested checks tolerate a null dataset, a missing table or zero rows, leaving
            ' ShowRegDialog and DT at 0.
            If dsSR IsNot Nothing Then
                If dsSR.Tables("PrjTemplateMain") IsNot Nothing Then
                    If dsSR.Tables("PrjTemplateMain").Rows.Count > 0 Then
                        ' Val yields 0 for text that does not start with a number, so an
                        ' unreadable value behaves like a missing row.
                        ShowRegDialog = CInt(Val(SessionState.Clean(dsSR.Tables("PrjTemplateMain").Rows(0)("RegisterForPeriods"))))
                        DT = Val(SessionState.Clean(dsSR.Tables("PrjTemplateMain").Rows(0)(ManifestDataHolder.GetString2(273882))))
                    End If
                End If
            End If

            ' DT is raised by 3 before it is written back and compared; a stored value of 10
            ' becomes 13, and a missing row gives 3.
            DT += 3
            SessionState.ShowError(ManifestDataHolder.GetString2(273889) & DT)

            Dim sqlFinal As String = ""
            ' Picks one of two update statements by comparing RegisterForPeriods with a threshold;
            ' only the first form also includes ShowRegDialog.
            If ShowRegDialog > EnumLookup.GetInt(184480) Then
                sqlFinal = ManifestDataHolder.GetString2(273902) & DT & ManifestDataHolder.GetString2(273971) & ShowRegDialog
            Else
                sqlFinal = ManifestDataHolder.GetString2(273996) & DT & ManifestDataHolder.GetString2(43345)
            End If

            ' The repair dialog runs only when the update affected no rows and ConnectionStatus
            ' holds text.
            If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sqlFinal, AppSettings.ConnectionStatus, Nothing)) > 0 Or AppSettings.ConnectionStatus = "") Then
                Dim RepairDbResult As DialogResult = CommonFunctionRem.RepairDatabase(AppSettings.ConnectionStatus)
            End If

            ' The registration dialog appears when the adjusted DT is at least _elapsedSeconds,
            ' for example DT 13 against 10 elapsed seconds.
            If DT >= _elapsedSeconds Then
                ' tmr_Exit ends the process on its Tick, so it is stopped before the modal dialog
                ' is shown.
                tmr_Exit.Enabled = False
                Dim frm As New frm_RegNetAvailable
                frm.lbl_CDKey.Text = CDKeyEnteredByUser
                frm.lbl_RedID.Text = RegistrationID
                Dim Res As DialogResult = ShowForm(frm)
            End If
            Exit Try

CheckViaRegnet:
            ' Any exception in the online path is logged and sends control back to the offline
            ' check.
            Try
                SessionState.ShowError(ManifestDataHolder.GetString2(308612))
                Dim auth As New com.lansavia.www.AuthHeader
                auth.UserName = "<service-user>"
                auth.Password = "<service-password>"
                Dim Ser1 As New com.lansavia.www.Service1
                Dim ProxyHost As String = ""
                Dim ProxyPort As Integer = 0
                Dim ProxyUser As String = ""
                Dim ProxyPassword As String = ""
                ' The proxy is applied only when a host and a positive port were read. A user and
                ' password are used only if both are non-empty; otherwise default credentials are
                ' used.
                SessionState.ReadProxySettings(CommonFunction.AppDataPath, ProxyHost, ProxyPort, ProxyUser, ProxyPassword)
                Dim LicPeriod As Double
                If Len(ProxyHost) > 0 And ProxyPort > 0 Then
                    Dim proxy As New WebProxy(ManifestDataHolder.GetString2(158636) & ProxyHost & ManifestDataHolder.GetString2(80676) & ProxyPort)
                    If ProxyUser <> "" And ProxyPassword <> "" Then
                        proxy.Credentials = New NetworkCredential(ProxyUser, ProxyPassword)
                    Else
                        proxy.Credentials = CredentialCache.DefaultCredentials
                    End If
                    Ser1.Proxy = proxy
                End If
                Ser1.AuthHeaderValue = auth
                ' The CD key is encrypted with a fixed key string, sent to CheckLicPeriod, and the
                ' reply is decrypted with the same key. Val turns the reply into a number, so
                ' non-numeric text becomes 0.
                LicPeriod = Val(DecryptSafe(Ser1.CheckLicPeriod(Encrypt(CDKeyEnteredByUser, ManifestDataHolder.GetString2(161926))), ManifestDataHolder.GetString2(161926)))
                SessionState.ShowError(ManifestDataHolder.GetString2(308667) & LicPeriod)

                ' Three special values select expiry, reading the rate file, or the offline
                ' fallback; any other number is treated as a valid registration.
                If LicPeriod = EnumLookup.GetConstant(184528) Then
                    '-----------------Validity Expired..........
                    Try
                        ' NoReg flag files are created in both the app data and common application
                        ' data folders. Each creation has its own Catch, so a failure in one
                        ' folder does not stop the other.
                        If Not File.Exists(CommonFunction.AppDataPath & "\NoReg") Then
                            Try
                                Dim fs As FileStream = File.Create(CommonFunction.AppDataPath & "\NoReg")
                            Catch ex As Exception
                            End Try
                        End If

                        If Not File.Exists(CommonFunction.GetSpecialFolder(Environment.SpecialFolder.CommonApplicationData) & "\NoReg") Then
                            Try
                                Dim fs As FileStream = File.Create(CommonFunction.GetSpecialFolder(Environment.SpecialFolder.CommonApplicationData) & "\NoReg")
                            Catch ex As Exception
                            End Try
                        End If

                        _remoteServer.CreateFlagFiles()
                    Catch ex As Exception
                    End Try

                    ' Stopped before the expiry dialog for the same reason as in the offline path.
                    tmr_Exit.Enabled = False

                    Dim frm As New frmRegExpire
                    frm.lbl_CDKey.Text = CDKeyEnteredByUser
                    frm.lbl_RedID.Text = RegistrationID
                    frm.lbl_Msg.Text = "Your software licence is expired."
                    Dim Res As DialogResult = ShowForm(frm)

                ElseIf LicPeriod = EnumLookup.GetConstant(184548) Then
                    SessionState.ShowError(ManifestDataHolder.GetString2(308688))
                    SessionState.ShowError(ManifestDataHolder.GetString2(308735))
                    Try
                        ' Loads AppSettings.Rate from a text file under the app data path. Any
                        ' read or parse failure falls back to a fixed constant and logs the
                        ' exception.
                        AppSettings.Rate = Val(Trim(File.OpenText(CommonFunction.AppDataPath & ManifestDataHolder.GetString2(273608)).ReadToEnd()))
                    Catch ex As Exception
                        AppSettings.Rate = EnumLookup.GetConstant(184556)
                        SessionState.ShowError(ManifestDataHolder.GetString2(308796) & ex.ToString)
                    End Try

                ElseIf LicPeriod = EnumLookup.GetConstant(184564) Then
                    GoTo CheckOffline

                Else
                    ' For a valid license the flags are cleared in the reverse of the expired
                    ' case: both NoReg files and the server's flag files are removed.
                    If File.Exists(CommonFunction.AppDataPath & "\NoReg") Then
                        Try
                            File.Delete(CommonFunction.AppDataPath & "\NoReg")
                        Catch ex As Exception
                        End Try
                    End If

                    If File.Exists(CommonFunction.GetSpecialFolder(Environment.SpecialFolder.CommonApplicationData) & "\NoReg") Then
                        Try
                            File.Delete(CommonFunction.GetSpecialFolder(Environment.SpecialFolder.CommonApplicationData) & "\NoReg")
                        Catch ex As Exception
                        End Try
                    End If

                    _remoteServer.DeleteFlagFiles()

                    Dim RegConString As String = "ClientData.mdf"
                    Dim RegServerPath As String = CommonFunction.AppDataPath & "\" & RegConString
                    Dim RegConnString As String = ManifestDataHolder.GetString2(57823) & RegServerPath

                    ' Reopens ClientData.mdf to read RegisterForPeriods for the registration
                    ' update.
                    _remoteServer.InitialiseConn(AppSettings.Connection, RegConnString, CommonFunction.AppDataPath, EnumLookup.GetInt(184580))
                    _remoteServer.GetDataSet(AppSettings.Connection, "SELECT * FROM PrjTemplateMain  WHERE SrNo = 1 ", AppSettings.ConnectionStatus, dsReg, "PrjTemplateMain")

                    If dsReg IsNot Nothing Then
                        If dsReg.Tables("PrjTemplateMain") IsNot Nothing Then
                            If dsReg.Tables("PrjTemplateMain").Rows.Count > 0 Then
                                RegisterPeriods = CInt(Val(SessionState.Clean(dsReg.Tables("PrjTemplateMain").Rows(0)("RegisterForPeriods"))))
                            End If
                        End If
                    End If

                    Dim sqlReg As String = ""
                    ' Chooses between two fixed update statements by the same kind of threshold
                    ' test used offline.
                    If RegisterPeriods > EnumLookup.GetInt(184592) Then
                        sqlReg = ManifestDataHolder.GetString2(274576)
                    Else
                        sqlReg = ManifestDataHolder.GetString2(274649)
                    End If

                    ' Here the repair runs only when no rows were affected and ConnectionStatus is
                    ' empty.
                    If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sqlReg, AppSettings.ConnectionStatus, Nothing)) > 0 Or AppSettings.ConnectionStatus <> "") Then
                        Dim RepairResult As DialogResult = CommonFunctionRem.RepairDatabase(AppSettings.ConnectionStatus)
                    End If

                    ' Only this branch assigns _isRegistered, which the completion handler reads
                    ' once the worker finishes.
                    _isRegistered = EnumLookup.GetInt(184608) <> 0
                End If

            Catch ex As Exception
                SessionState.ShowError(ManifestDataHolder.GetString2(308863) & ex.ToString)
                GoTo CheckOffline
            End Try

        Catch ex As Exception
            ' Also catches failures on the offline path, which has no inner handler; they are
            ' logged and the method returns.
            SessionState.ShowError("Error in Backworker registration " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after CheckLicense. Only a registered result starts tmr_Registration; otherwise the
    ''' timer is left in its current state.
    ''' </summary>
    Private Sub OnRegistrationCheckCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bkw_Registration.RunWorkerCompleted
        If _isRegistered Then
            tmr_Registration.Interval = EnumLookup.GetInt(184612)
            tmr_Registration.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Ends the application on every tick. CheckLicense disables this timer before it shows a
    ''' dialog.
    ''' </summary>
    Private Sub RunProtectionCheck(sender As Object, e As EventArgs) Handles tmr_Exit.Tick
        End
    End Sub

    Private Function GetDefaultRate(ByVal FromCurrency As String, ByVal ToCurrency As String) As Double
        Return 0.0
    End Function

    ''' <summary>
    ''' Replaces AppSettings.ReportData with a new DataSet holding RoleMast rows in ascending ID
    ''' order, read from a data file in the app data folder.
    ''' </summary>
    Private Sub LoadRemoteTables()
        Dim FileName As String = ManifestDataHolder.GetString2(308969)
        Dim FilePath As String = CommonFunction.AppDataPath & "\" & FileName
        Dim ConnString As String = ManifestDataHolder.GetString2(57823) & FilePath
        _remoteServer.InitialiseConn(AppSettings.Connection, ConnString, CommonFunction.AppDataPath, 65539)

        AppSettings.ReportData = New DataSet
        _remoteServer.GetDataSet(AppSettings.Connection, "SELECT RoleCode,Role ,ID FROM RoleMast  ORDER BY ID ASC ", AppSettings.ConnectionStatus, AppSettings.ReportData, "RoleMast")
    End Sub

    ''' <summary>
    ''' Fetches a customer ID for the CD key from the web service and stores it in
    ''' AppSettings.Watermark. A failure is only logged, and a blank result is replaced afterwards
    ''' by a fixed default.
    ''' </summary>
    Private Sub LoadCustomerId(ByVal CdKey As String)
        Try
            AccessCloudServer = True
            Dim Ser1 As New com.lansavia.www.Service1
            Dim auth As New com.lansavia.www.AuthHeader With {
                .UserName = "<service-user>",
                .Password = "<service-password>"
            }
            Ser1.AuthHeaderValue = auth
            AssignProxyToServer(Ser1, 60000)
            AppSettings.Watermark = SessionState.Clean(Ser1.GetCusID(CdKey))

        Catch ex As Exception
            SessionState.ShowError("Error in Function UpdateCusIDFromCloud : " & ex.ToString)
        End Try

        ThreadSleepHelper.SetStatus(EnumLookup.GetInt(184640))
        ' Runs after the Try, so the fallback also applies when the service call threw and
        ' Watermark kept its earlier value.
        If Len(Trim(AppSettings.Watermark)) = 0 Then
            AppSettings.Watermark = ManifestDataHolder.GetString2(290728)
        End If
    End Sub

    ''' <summary>
    ''' Non-demo builds only. Any previous worker thread is aborted first; a NullReferenceException
    ''' when none exists is swallowed by the empty Catch. A new thread then runs RunLicenseCheck.
    ''' </summary>
    Private Sub StartLicenseThread2()
        If Not XBRL.IsDemo Then
            Try
                _workerThread.Abort()
            Catch ex As Exception
            End Try
            Try
                _workerThread = New Thread(AddressOf RunLicenseCheck)
                _workerThread.Start()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same restart pattern as StartLicenseThread2, using _licenseThread and ShowStartupPopup.
    ''' </summary>
    Private Sub StartLicenseThread()
        If Not XBRL.IsDemo Then
            Try
                _licenseThread.Abort()
            Catch ex As Exception
            End Try
            Try
                _licenseThread = New Thread(AddressOf ShowStartupPopup)
                _licenseThread.Start()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' When FetchCdKeyStatus succeeds but XBRL.CDKey differs from a stored value, Timer1 is
    ''' stopped, an upgrade message is shown and End terminates the application.
    ''' </summary>
    Private Sub RunLicenseCheck()
        If FetchCdKeyStatus() Then
            If XBRL.CDKey <> ManifestDataHolder.GetString2(309142) Then
                Timer1.Enabled = False
                Dim Result As MsgBoxResult = MsgBox("Application Upgraded to support multiple years, Please Download Latest exchange rates. Go to Database tab and click on Exchange Rate Editor button and then click on Download from Web." & " " & "Note that History of this download maintained on this machine.", vbInformation + vbOKOnly)
                End
            End If
        End If
    End Sub

    ''' <summary>
    ''' The cache is keyed by the trimmed, normalized label. On a miss the first matching row's
    ''' cleaned name is returned and cached. When nothing matches, Nothing is returned and nothing
    ''' is cached, so later calls query again.
    ''' </summary>
    Public Function GetRoleDisplayName(ByVal lblName As String) As Object
        Dim DisplayName As Object = ht_Roles(Trim(TextNormalizer.Normalize(lblName)))
        If DisplayName Is Nothing Then
            ' The filter is built by placing the label between two fixed text parts.
            Dim rows() As DataRow = ds_AllTables.Tables(EnumLookup.GetInt(184656)).Select(ManifestDataHolder.GetString2(28307) & SessionState.ToStr(lblName) & ManifestDataHolder.GetString2(12688))
            If rows.Length > 0 Then
                DisplayName = SessionState.Clean(rows(0)(ManifestDataHolder.GetString2(21130)))
                ht_Roles.Add(Trim(TextNormalizer.Normalize(lblName)), SessionState.Clean(rows(0)(ManifestDataHolder.GetString2(21130))))
            End If
        End If
        Return DisplayName
    End Function

    Public Sub FillExplicitTables()
        ' Clearing first keeps repeated calls from duplicating the menu items.
        Me.ExTables.DropDownItems.Clear()

        Dim all_explicitMemberDomains As New ToolStripMenuItem

        Try
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & ManifestDataHolder.GetString2(90135) & AppSettings.CompanyName2 & ManifestDataHolder.GetString2(45517), CommonFunction.AppDataPath, 65540)
            ' The search dataset is loaded only while ds_AllTables is empty; later calls reuse it.
            If ds_AllTables.Tables.Count = 0 Then
                ds_AllTables = _remoteServer.GetSearchDataset(AppSettings.Connection, AppSettings.ConnectionStatus)
            End If

            Dim dtRole As DataTable
            SessionState.ShowError("Function FillExplicitTables")
            SessionState.ToStr(ManifestDataHolder.GetString2(309339), EnumLookup.GetInt(184676), EnumLookup.GetInt(184680))
            Dim bytDead() As Byte = _remoteServer.GetDataTableNew(AppSettings.Connection, "Function FillExplictTables", AppSettings.ConnectionStatus)
            Dim nPos As Integer = 0
            ' Decompresses the returned bytes into a DataTable, starting at offset 0, and adds it
            ' to the shared dataset.
            dtRole = WebControlCS.DataSetCodec.DecompressDataTable(bytDead, nPos)

            ds_AllTables.Tables.Add(dtRole)

            Dim arrLink As New ArrayList

            ' When the normalized FooterText equals one value, a single display-name prefix is
            ' accepted. Otherwise any of the listed prefixes qualifies, or a prefix match on the
            ' row's own column.
            Dim rowAR() As DataRow = ds_AllTables.Tables(EnumLookup.GetInt(184688)).Select(ManifestDataHolder.GetString2(309534))
            For Each row As DataRow In rowAR
                Dim RoleDisplayName As String = CStr(GetRoleDisplayName(SessionState.Clean(row("Role"))))

                If TextNormalizer.Normalize(AppSettings.FooterText) = ManifestDataHolder.GetString2(12435) Then
                    If Trim(TextNormalizer.Normalize(RoleDisplayName)).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(309599))) Then
                        arrLink.Add(row)
                    End If
                ElseIf Trim(TextNormalizer.Normalize(RoleDisplayName)).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(309682))) Or
                    Trim(TextNormalizer.Normalize(RoleDisplayName)).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(309848))) Or
                    Trim(TextNormalizer.Normalize(RoleDisplayName)).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(309947))) Or
                    Trim(TextNormalizer.Normalize(RoleDisplayName)).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(310008))) Or
                    Trim(TextNormalizer.Normalize(RoleDisplayName)).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(310111))) Or
                    Trim(TextNormalizer.Normalize(RoleDisplayName)).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(310196))) Or
                    Trim(TextNormalizer.Normalize(RoleDisplayName)).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(310257))) Or
                    Trim(TextNormalizer.Normalize(RoleDisplayName)).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(309947))) Or
                    Trim(TextNormalizer.Normalize(RoleDisplayName)).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(310324))) Or
                    Trim(TextNormalizer.Normalize(RoleDisplayName)).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(310441))) Or
                    Trim(TextNormalizer.Normalize(RoleDisplayName)).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(310482))) Or
                    Trim(TextNormalizer.Normalize(RoleDisplayName)).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(310561))) Or
                    Trim(TextNormalizer.Normalize(SessionState.Clean(row(ManifestDataHolder.GetString2(21130))))).StartsWith(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(127754))) Then
                    arrLink.Add(row)
                End If

            Next

            ' The selected rows are copied into another table of the dataset by ImportRow, which
            ' keeps their values and row state.
            For Each row As DataRow In arrLink
                ds_AllTables.Tables(EnumLookup.GetInt(184704)).ImportRow(row)
            Next

            ' The filtered, sorted view is reduced by ToTable to distinct Role and DisplayLabel
            ' pairs, so each pair produces at most one menu entry.
            Dim dv As DataView = New DataView(ds_AllTables.Tables(EnumLookup.GetInt(184708)), ManifestDataHolder.GetString2(309534), ManifestDataHolder.GetString2(149393), DataViewRowState.CurrentRows)
            Dim distinct As Integer = 1
            Dim ViewFields As String() = {"Role", "DisplayLabel"}

            Dim tblOrdered As DataTable = dv.ToTable(distinct <> 0, ViewFields)

            SessionState.ToStr(ManifestDataHolder.GetString2(309339), EnumLookup.GetInt(184732), EnumLookup.GetInt(184736))
            SessionState.ShowError("Rolename For Ordering: " & "ComVtem")

            ' An empty filter returns every row of the distinct table.
            Dim rowsViewOrdered() As DataRow = tblOrdered.Select("")
            For Each rowViewOrdered As DataRow In rowsViewOrdered
                Dim RoleName As String = SessionState.Clean(rowViewOrdered("Role"))
                Dim DisportLabel As String = SessionState.Clean(rowViewOrdered("DisplayLabel"))
                Dim RoleDisplayName As String = ""
                Dim ExTableMenu As ToolStripMenuItem
                ' Four specific DisplayLabel values map to fixed group names, and those roles are
                ' nested under a shared group item. Any other label gets its own top-level item
                ' built from the role's display name.
                If Trim(DisportLabel) = ManifestDataHolder.GetString2(310677) Then
                    RoleDisplayName = ManifestDataHolder.GetString2(310728)
                ElseIf Trim(DisportLabel) = ManifestDataHolder.GetString2(218516) Then
                    RoleDisplayName = ManifestDataHolder.GetString2(310781)
                ElseIf Trim(DisportLabel) = ManifestDataHolder.GetString2(310824) Then
                    RoleDisplayName = ManifestDataHolder.GetString2(310881)
                ElseIf Trim(DisportLabel) = ManifestDataHolder.GetString2(310954) Then
                    RoleDisplayName = ManifestDataHolder.GetString2(310954)
                Else
                    RoleDisplayName = CStr(GetRoleDisplayName(RoleName))

                    ' Keeps the text after a separator found with IndexOf, plus a fixed offset. If
                    ' the separator is absent, IndexOf returns -1. A role with no display name
                    ' makes Substring throw, and the catch below ends the whole menu build.
                    RoleDisplayName = Trim(RoleDisplayName.Substring(RoleDisplayName.IndexOf(ManifestDataHolder.GetString2(26361)) + EnumLookup.GetInt(184760)))
                    ExTableMenu = CType(ExTables.DropDownItems.Add(RoleDisplayName), ToolStripMenuItem)
                    ExTableMenu.Name = ManifestDataHolder.GetString2(310981) & RoleDisplayName

                    AddTableMenuItems(ExTableMenu, RoleName, ds_AllTables)
                    Continue For
                End If

                ' Looking up by key returns Nothing when no item has that Name yet, so each group
                ' item is created once and reused by later roles.
                ExTableMenu = CType(ExTables.DropDownItems(ManifestDataHolder.GetString2(310981) & RoleDisplayName), ToolStripMenuItem)
                If ExTableMenu Is Nothing Then
                    ExTableMenu = CType(ExTables.DropDownItems.Add(RoleDisplayName), ToolStripMenuItem)
                    ExTableMenu.Name = ManifestDataHolder.GetString2(310981) & RoleDisplayName
                End If

                AddRoleMenuItem(RoleName, ExTableMenu)
            Next

        Catch ex As Exception
            SessionState.ShowError("Error in fill explicit tables function: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one role under a group item, using the same separator trimming as FillExplicitTables,
    ''' then fills it through AddTableMenuItems.
    ''' </summary>
    Private Sub AddRoleMenuItem(ByVal RoleName As String, ByVal ExTableMenu As ToolStripMenuItem)
        Dim RoleDisplayName As String = CStr(GetRoleDisplayName(RoleName))

        RoleDisplayName = Trim(RoleDisplayName.Substring(RoleDisplayName.IndexOf(ManifestDataHolder.GetString2(26361)) + EnumLookup.GetInt(184768)))
        Dim ExTableMenu1 As ToolStripMenuItem = CType(ExTableMenu.DropDownItems.Add(RoleDisplayName), ToolStripMenuItem)
        ExTableMenu1.Name = ManifestDataHolder.GetString2(310981) & RoleDisplayName
        AddTableMenuItems(ExTableMenu1, RoleName, ds_AllTables)
    End Sub

    ''' <summary>
    ''' Same as AddRoleMenuItem, but uses a different Name prefix and fills the item through
    ''' AddTableItems.
    ''' </summary>
    Private Sub AddRoleSubMenuItem(ByVal RoleName As String, ByVal ExTableMenu As ToolStripMenuItem)
        Dim RoleDisplayName As String = CStr(GetRoleDisplayName(RoleName))

        RoleDisplayName = Trim(RoleDisplayName.Substring(RoleDisplayName.IndexOf(ManifestDataHolder.GetString2(26361)) + EnumLookup.GetInt(184772)))
        Dim ExTableMenu1 As ToolStripMenuItem = CType(ExTableMenu.DropDownItems.Add(RoleDisplayName), ToolStripMenuItem)
        ExTableMenu1.Name = ManifestDataHolder.GetString2(311043) & RoleDisplayName
        AddTableItems(ExTableMenu1, RoleName, ds_AllTables)
    End Sub

    ''' <summary>
    ''' Rebuilds AppSettings.FilterMap. For each selected parent row, the filter value plus the
    ''' normalized key selects child rows, and their column values become the list stored under the
    ''' parent's normalized value. A duplicate key makes Hashtable.Add throw, which stops the
    ''' remaining rows and is logged.
    ''' </summary>
    Private Sub LoadRoleTables()
        Try
            AppSettings.FilterMap = New Hashtable
            Dim rows() As DataRow = ds_AllTables.Tables(ManifestDataHolder.GetString2(311056)).Select(ManifestDataHolder.GetString2(265418), ManifestDataHolder.GetString2(27591))
            Dim Message As String = ManifestDataHolder.GetString2(311065)
            Dim RowCount As Integer = rows.Length
            ' Logs how many parent rows were selected before the map is built.
            SessionState.ShowError(Message & RowCount)

            For Each row As DataRow In rows
                Dim Items As New List(Of String)
                Dim Key As String = Trim(TextNormalizer.Normalize(CStr(row(ManifestDataHolder.GetString2(96981)))))
                Dim childRows() As DataRow = ds_AllTables.Tables(ManifestDataHolder.GetString2(311056)).Select(ManifestDataHolder.GetString2(128367) & Key, ManifestDataHolder.GetString2(27591))
                For Each childRow As DataRow In childRows
                    Items.Add(CStr(childRow(ManifestDataHolder.GetString2(311100))))
                Next
                AppSettings.FilterMap.Add(Trim(TextNormalizer.Normalize(SessionState.Clean(row(ManifestDataHolder.GetString2(311100))))), Items)
            Next

            Dim CountMessage As String = ManifestDataHolder.GetString2(311113)
            Dim MapCount As Integer = AppSettings.FilterMap.Count
            ' Logs the final map size, which can be smaller than the parent count only if an
            ' exception cut the loop short.
            SessionState.ShowError(CountMessage & MapCount)
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(311138) & ex.ToString)
        End Try
    End Sub

End Class
