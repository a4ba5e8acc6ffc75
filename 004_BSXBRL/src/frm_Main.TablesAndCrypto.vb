Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports BrasatiaDownload
Imports BrasatiaDownload.XBRLDocument
Imports Web
Imports System.Security
Imports System.Security.Cryptography
Imports System.Text
Imports System.DirectoryServices.Protocols

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clause on ActivityTimer_Tick binds to its Tick event. As
    ''' a Windows Forms timer, it raises Tick on the UI thread.
    ''' </summary>
    Private WithEvents activityTimer As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Each tick compares the system idle time with a keyed threshold and tracks spans of activity.
    ''' _lastActivity holds the start of the open span, and _idleDuration sums the lengths of spans
    ''' already closed. For example, if the first active tick comes at 0 s and the first idle tick
    ''' at 300 s, then 300 s is added when the span closes.
    ''' </summary>
    Private Sub ActivityTimer_Tick(sender As Object, e As EventArgs) Handles activityTimer.Tick
        Dim totalIdle As TimeSpan
        ' Update the time away
        If AppHelpers.NativeIdleTime.GetIdleTime() < AppHelpers.EnumLookup.GetInt(184400) Then
            ' Only the first active tick of a span stamps the start. Later active ticks leave it
            ' unchanged, so the span is measured from when activity was first seen, not from the
            ' latest tick.
            If Not _lastActivity.HasValue Then
                _lastActivity = DateTime.Now
            End If
        ElseIf _lastActivity.HasValue Then
            ' Going idle closes the open span. Its length is added once and _lastActivity is
            ' cleared, so further idle ticks add nothing until activity starts a new span.
            _idleDuration += DateTime.Now - _lastActivity.Value
            _lastActivity = Nothing
        End If

        ' totalIdle adds the still-open span to the closed total. With 300 s already summed and a
        ' span opened 60 s ago, it comes to 360 s. While idle, it equals _idleDuration.
        totalIdle = _idleDuration
        If _lastActivity.HasValue Then
            totalIdle += DateTime.Now - _lastActivity.Value
        End If
    End Sub


    Private Sub LoadFieldIndexes()
        ' The empty Catch swallows any failure. If CreateStyle throws, _fieldIndexes keeps its
        ' previous value. If a later lookup throws, the newly built list stays assigned.
        Try
            ' The list is replaced on every call, so each lookup below runs against the list just
            ' built.
            _fieldIndexes = AppHelpers.ListFactory.CreateStyle()


            Dim XMLInv_Idx As Integer = _fieldIndexes.IndexOf("Z1-XMLInv")
            Dim Prevoius_Year_Figures_Idx As Integer = _fieldIndexes.IndexOf("Previous_Year_Figures")
            Dim PY_DS_INV_CustIP_Idx As Integer = _fieldIndexes.IndexOf("PY_DS_INV_CustIP")
            Dim PY_DS_INV_Idx As Integer = _fieldIndexes.IndexOf("PY_DS_INV")

            Dim PY_DS_INV_Cust_Idx As Integer = _fieldIndexes.IndexOf("PY_DS_INV_Cust")
            Dim PY_MIS_Idx As Integer = _fieldIndexes.IndexOf("PY_MIS")
            Dim PY_Sch_CustCR_Apr_Idx As Integer = _fieldIndexes.IndexOf("PY_Sch_CustCR_Apr")
            Dim PY_Sch_CustCR_Apr_Jun_Idx As Integer = _fieldIndexes.IndexOf("PY_Sch_CustCR_Apr_Jun")

            Dim PY_Sch_CustCR_Apr_Mar_Idx As Integer = _fieldIndexes.IndexOf("PY_Sch_CustCR_Apr_Mar")
            Dim PY_Sch_CustCR_Apr_Sep_Idx As Integer = _fieldIndexes.IndexOf("PY_Sch_CustCR_Apr_Sep")
            Dim PY_Sch_CustCR_CrDet_Apr_Idx As Integer = _fieldIndexes.IndexOf("PY_Sch_CustCR_CrDet_Apr")
            Dim PY_Sch_CustCR_CrDet_Apr_Mar_Idx As Integer = _fieldIndexes.IndexOf("PY_Sch_CustCR_CrDet_Apr_Mar")

            Dim PY_Sch_CustCR_CrDet_Apr_Jun_Idx As Integer = _fieldIndexes.IndexOf("PY_Sch_CustCR_CrDet_Apr_Jun")
            Dim PY_Sch_CustCR_CrDet_Apr_Sep_Idx As Integer = _fieldIndexes.IndexOf("PY_Sch_CustCR_CrDet_Apr_Sep")
            Dim PY_Sch_CustCR_CrDet_Idx As Integer = _fieldIndexes.IndexOf("PY_Sch_CustCR_CrDet")

            Dim PY_Sch_ED_Idx As Integer = _fieldIndexes.IndexOf("PY_Sch_ED")
            Dim PY_UDF_Pg1_Idx As Integer = _fieldIndexes.IndexOf("PY_UDF_Pg1")
            Dim PY_UDF_Pg2_Idx As Integer = _fieldIndexes.IndexOf("PY_UDF_Pg2")
            ' Unlike the literal names above, this name is taken from ManifestDataHolder.
            Dim Last_Item_Idx As Integer = _fieldIndexes.IndexOf(AppHelpers.ManifestDataHolder.GetString2(307034))

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the export and import DataSets held in AppSettings. Each table is queried through
    ''' _remoteServer, renamed, and put in place of any table with that name. The import block needs
    ''' only ImportData and runs whether or not ExportData exists.
    ''' </summary>
    Private Sub LoadDataTables(Optional ByRef con_CompDB As OleDbConnection = Nothing)
        Try
            clsGeneral.ConnClose()

            ' The connection string passed on is ConnectionString with SourcePath appended
            ' directly, with no separator added between them.
            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, Application.StartupPath, AppHelpers.EnumLookup.GetInt(184404))
            If AppHelpers.AppSettings.ExportData IsNot Nothing Then
                Dim dt_Cur_Master As DataTable = _remoteServer.GetDataTableNew1(AppHelpers.AppSettings.Connection, ("SELECT tbl_Currency.* From tbl_Currency"), AppHelpers.AppSettings.ConnectionStatus)
                dt_Cur_Master.TableName = "tbl_Currency"
                ' DataTableCollection.Add throws DuplicateNameException for a name already
                ' present, so the old table is removed first. AcceptChanges then commits pending
                ' row changes across the whole DataSet, not just this table.
                If AppHelpers.AppSettings.ExportData.Tables.Contains("tbl_Currency") Then
                    AppHelpers.AppSettings.ExportData.Tables.Remove("tbl_Currency")
                    AppHelpers.AppSettings.ExportData.AcceptChanges()
                End If
                AppHelpers.AppSettings.ExportData.Tables.Add(dt_Cur_Master)
                AppHelpers.AppSettings.ExportData.AcceptChanges()

                ' Same remove-then-add pattern as tbl_Currency, with the query text and table name
                ' taken from ManifestDataHolder.
                Dim dt_Export2 As DataTable = _remoteServer.GetDataTableNew1(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(218339), AppHelpers.AppSettings.ConnectionStatus)
                dt_Export2.TableName = AppHelpers.ManifestDataHolder.GetString2(19827)
                If AppHelpers.AppSettings.ExportData.Tables.Contains(AppHelpers.ManifestDataHolder.GetString2(19827)) Then
                    AppHelpers.AppSettings.ExportData.Tables.Remove(AppHelpers.ManifestDataHolder.GetString2(19827))
                    AppHelpers.AppSettings.ExportData.AcceptChanges()
                End If
                AppHelpers.AppSettings.ExportData.Tables.Add(dt_Export2)
                AppHelpers.AppSettings.ExportData.AcceptChanges()

                Dim dt_Export3 As DataTable = _remoteServer.GetDataTableNew1(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(307139), AppHelpers.AppSettings.ConnectionStatus)
                dt_Export3.TableName = AppHelpers.ManifestDataHolder.GetString2(13055)
                If AppHelpers.AppSettings.ExportData.Tables.Contains(AppHelpers.ManifestDataHolder.GetString2(13055)) Then
                    AppHelpers.AppSettings.ExportData.Tables.Remove(AppHelpers.ManifestDataHolder.GetString2(13055))
                    AppHelpers.AppSettings.ExportData.AcceptChanges()
                End If
                AppHelpers.AppSettings.ExportData.Tables.Add(dt_Export3)
                AppHelpers.AppSettings.ExportData.AcceptChanges()

                ' This query is also run for the import set, where its result is stored under a
                ' different table name.
                Dim dt_Export4 As DataTable = _remoteServer.GetDataTableDefault(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(82840), AppHelpers.AppSettings.ConnectionStatus)
                dt_Export4.TableName = AppHelpers.ManifestDataHolder.GetString2(20559)
                If AppHelpers.AppSettings.ExportData.Tables.Contains(AppHelpers.ManifestDataHolder.GetString2(20559)) Then
                    AppHelpers.AppSettings.ExportData.Tables.Remove(AppHelpers.ManifestDataHolder.GetString2(20559))
                    AppHelpers.AppSettings.ExportData.AcceptChanges()
                End If
                AppHelpers.AppSettings.ExportData.Tables.Add(dt_Export4)
                AppHelpers.AppSettings.ExportData.AcceptChanges()

                Dim dt_Export5 As DataTable = _remoteServer.GetDataTableDefault(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(307689), AppHelpers.AppSettings.ConnectionStatus)
                dt_Export5.TableName = AppHelpers.ManifestDataHolder.GetString2(307736)
                If AppHelpers.AppSettings.ExportData.Tables.Contains(AppHelpers.ManifestDataHolder.GetString2(307736)) Then
                    AppHelpers.AppSettings.ExportData.Tables.Remove(AppHelpers.ManifestDataHolder.GetString2(307736))
                    AppHelpers.AppSettings.ExportData.AcceptChanges()
                End If
                ' Unlike the four tables above, no AcceptChanges follows the Add for this table or
                ' the next, so their row states stay as the query returned them.
                AppHelpers.AppSettings.ExportData.Tables.Add(dt_Export5)

                Dim dt_Export6 As DataTable = _remoteServer.GetDataTableDefault(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(307755), AppHelpers.AppSettings.ConnectionStatus)
                dt_Export6.TableName = AppHelpers.ManifestDataHolder.GetString2(12650)
                If AppHelpers.AppSettings.ExportData.Tables.Contains(AppHelpers.ManifestDataHolder.GetString2(12650)) Then
                    AppHelpers.AppSettings.ExportData.Tables.Remove(AppHelpers.ManifestDataHolder.GetString2(12650))
                    AppHelpers.AppSettings.ExportData.AcceptChanges()
                End If
                AppHelpers.AppSettings.ExportData.Tables.Add(dt_Export6)

                ' ExportData is already known to be set inside this block, so the message shows
                ' whenever ImportData is missing. The check below then ends the method.
                If AppHelpers.AppSettings.ImportData Is Nothing AndAlso AppHelpers.AppSettings.ExportData IsNot Nothing Then
                    Dim rest As DialogResult
                    rest = MessageBox.Show("No Company DB found.", AppHelpers.ManifestDataHolder.GetString2(99458))
                End If
            End If

            ' Without an import set the method ends here, so the success message below is not
            ' shown. A refresh of only the export set finishes after the missing-database message.
            If AppHelpers.AppSettings.ImportData Is Nothing Then
                Exit Sub
            End If

            ' tbl_Currency is queried again rather than taken from the export set, so each DataSet
            ' receives its own DataTable instance. A DataTable can belong to only one DataSet at a
            ' time.
            Dim dtCurMaster As DataTable = _remoteServer.GetDataTableNew1(AppHelpers.AppSettings.Connection, ("SELECT tbl_Currency.* From tbl_Currency"), AppHelpers.AppSettings.ConnectionStatus)
            dtCurMaster.TableName = "tbl_Currency"
            If AppHelpers.AppSettings.ImportData.Tables.Contains("tbl_Currency") Then
                AppHelpers.AppSettings.ImportData.Tables.Remove("tbl_Currency")
                AppHelpers.AppSettings.ImportData.AcceptChanges()
            End If
            AppHelpers.AppSettings.ImportData.Tables.Add(dtCurMaster)

            Dim dt_Import2 As DataTable = _remoteServer.GetDataTableNew1(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(307845), AppHelpers.AppSettings.ConnectionStatus)
            ' This table name is also used in the export set, but there the table is filled by a
            ' different query.
            dt_Import2.TableName = AppHelpers.ManifestDataHolder.GetString2(13055)
            If AppHelpers.AppSettings.ImportData.Tables.Contains(AppHelpers.ManifestDataHolder.GetString2(13055)) Then
                AppHelpers.AppSettings.ImportData.Tables.Remove(AppHelpers.ManifestDataHolder.GetString2(13055))
                AppHelpers.AppSettings.ImportData.AcceptChanges()
            End If
            AppHelpers.AppSettings.ImportData.Tables.Add(dt_Import2)

            Dim dt_Import3 As DataTable = _remoteServer.GetDataTableNew1(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(307892), AppHelpers.AppSettings.ConnectionStatus)
            dt_Import3.TableName = AppHelpers.ManifestDataHolder.GetString2(27673)
            If AppHelpers.AppSettings.ImportData.Tables.Contains(AppHelpers.ManifestDataHolder.GetString2(27673)) Then
                AppHelpers.AppSettings.ImportData.Tables.Remove(AppHelpers.ManifestDataHolder.GetString2(27673))
                AppHelpers.AppSettings.ImportData.AcceptChanges()
            End If
            AppHelpers.AppSettings.ImportData.Tables.Add(dt_Import3)

            Dim dt_Import4 As DataTable = _remoteServer.GetDataTableDefault(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(82840), AppHelpers.AppSettings.ConnectionStatus)
            dt_Import4.TableName = AppHelpers.ManifestDataHolder.GetString2(36402)
            If AppHelpers.AppSettings.ImportData.Tables.Contains(AppHelpers.ManifestDataHolder.GetString2(36402)) Then
                AppHelpers.AppSettings.ImportData.Tables.Remove(AppHelpers.ManifestDataHolder.GetString2(36402))
                AppHelpers.AppSettings.ImportData.AcceptChanges()
            End If
            AppHelpers.AppSettings.ImportData.Tables.Add(dt_Import4)

            Dim dt_Import5 As DataTable = _remoteServer.GetDataTableDefault(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(82899), AppHelpers.AppSettings.ConnectionStatus)
            dt_Import5.TableName = AppHelpers.ManifestDataHolder.GetString2(82950)
            If AppHelpers.AppSettings.ImportData.Tables.Contains(AppHelpers.ManifestDataHolder.GetString2(82950)) Then
                AppHelpers.AppSettings.ImportData.Tables.Remove(AppHelpers.ManifestDataHolder.GetString2(82950))
                AppHelpers.AppSettings.ImportData.AcceptChanges()
            End If
            AppHelpers.AppSettings.ImportData.Tables.Add(dt_Import5)

            Dim dt_Import6 As DataTable = _remoteServer.GetDataTableDefault(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(307959), AppHelpers.AppSettings.ConnectionStatus)
            dt_Import6.TableName = AppHelpers.ManifestDataHolder.GetString2(308006)
            If AppHelpers.AppSettings.ImportData.Tables.Contains(AppHelpers.ManifestDataHolder.GetString2(308006)) Then
                AppHelpers.AppSettings.ImportData.Tables.Remove(AppHelpers.ManifestDataHolder.GetString2(308006))
                AppHelpers.AppSettings.ImportData.AcceptChanges()
            End If
            AppHelpers.AppSettings.ImportData.Tables.Add(dt_Import6)

            ' Same query and table name as the fifth export table, loaded again as a separate
            ' instance for the import set.
            Dim dt_Import7 As DataTable = _remoteServer.GetDataTableDefault(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(307689), AppHelpers.AppSettings.ConnectionStatus)
            dt_Import7.TableName = AppHelpers.ManifestDataHolder.GetString2(307736)
            If AppHelpers.AppSettings.ImportData.Tables.Contains(AppHelpers.ManifestDataHolder.GetString2(307736)) Then
                AppHelpers.AppSettings.ImportData.Tables.Remove(AppHelpers.ManifestDataHolder.GetString2(307736))
                AppHelpers.AppSettings.ImportData.AcceptChanges()
            End If
            AppHelpers.AppSettings.ImportData.Tables.Add(dt_Import7)

            Dim rest1 As DialogResult
            ' Reached only after all seven import tables are in place. An exception at any earlier
            ' step skips it.
            rest1 = MessageBox.Show("Company Data updated successfully.", AppHelpers.ManifestDataHolder.GetString2(99458))
        Catch ex As Exception
            ' Tables replaced before the failing step stay replaced, so a failure can leave either
            ' set partly refreshed.
            AppHelpers.SessionState.ShowError(AppHelpers.ManifestDataHolder.GetString2(308064) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' MD5 gives 16 bytes, a valid two-key TripleDES key length, so any salt maps to a usable key.
    ''' The same salt always yields the same key, which is what lets DecryptSafe reverse Encrypt.
    ''' </summary>
    Private Shared Function HashKey(ByVal value As String) As Byte()
        Return _md5Hasher.ComputeHash(UTF8Encoding.UTF8.GetBytes(value))
    End Function

    ''' <summary>
    ''' Rebuilds ar_Cd, the list that CheckRegistrationStatus searches for the CD key, then looks up
    ''' column positions by name. Callers get False from every call, since Source is never assigned.
    ''' </summary>
    Private Function CacheColumnIndexes() As Boolean
        ar_Cd = AppHelpers.ListFactory.CreateStyle()
        ' Only this first name is passed through NormalizeKey before the lookup. The others are
        ' literal names.
        Dim Entity_ID_Idx As Integer = ar_Cd.IndexOf(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(273342)))
        Dim Reg_No_Idx As Integer = ar_Cd.IndexOf("Reg_No")
        Dim Pan_No_Idx As Integer = ar_Cd.IndexOf("Pan_No")
        Dim Vat_No_Idx As Integer = ar_Cd.IndexOf("Vat_No")
        ' The entity name position is looked up under the name Company_Id.
        Dim Entity_Name_Idx As Integer = ar_Cd.IndexOf("Company_Id")
        Dim Entity_Status_ID_Idx As Integer = ar_Cd.IndexOf("Entity_Status_ID")
        Dim Add1_Id_Idx As Integer = ar_Cd.IndexOf("Add1_Id")
        Dim Add2_Id_Idx As Integer = ar_Cd.IndexOf("Add2_Id")
        Dim Add3_Id_Idx As Integer = ar_Cd.IndexOf("Add3_Id")
        Dim Add4_Id_Idx As Integer = ar_Cd.IndexOf("Add4_Id")
        Dim Tel_No_Idx As Integer = ar_Cd.IndexOf("Tel_No")
        Dim Fax_No_Idx As Integer = ar_Cd.IndexOf("Fax_No")
        Dim Web_Address_Idx As Integer = ar_Cd.IndexOf("Web_Address")
        Dim Source As Boolean
        Return Source
    End Function

    ''' <summary>
    ''' Shares _tripleDes with DecryptSafe, so Key and Mode are set on every call rather than kept
    ''' from a previous one. With ECB and PKCS7 padding, the provider default, a 10-byte UTF-8 input
    ''' becomes 16 cipher bytes and 24 Base64 characters. A 16-byte input gains a full padding
    ''' block, giving 24 bytes and 32 characters.
    ''' </summary>
    Private Shared Function Encrypt(ByVal cdkey As String, salt As String) As String
        _tripleDes.Key = HashKey(salt)
        _tripleDes.Mode = CipherMode.ECB
        Dim inputBytes As Byte() = UTF8Encoding.UTF8.GetBytes(cdkey)
        Return Convert.ToBase64String(_tripleDes.CreateEncryptor().TransformFinalBlock(inputBytes, 0, inputBytes.Length))
    End Function

    ''' <summary>
    ''' Reverses Encrypt when given the same salt. Bad Base64, or a padding failure such as a wrong
    ''' salt usually causes, is caught and returned as an empty string. Callers therefore cannot
    ''' tell a failed decryption from an empty plaintext.
    ''' </summary>
    Private Shared Function DecryptSafe(ByVal cipherString As String, ByVal salt As String) As String
        Dim decrypted As String
        Try
            _tripleDes.Key = HashKey(salt)
            _tripleDes.Mode = CipherMode.ECB
            Dim buff As Byte() = Convert.FromBase64String(cipherString)
            decrypted = UTF8Encoding.UTF8.GetString(_tripleDes.CreateDecryptor().TransformFinalBlock(buff, 0, buff.Length))
        Catch ex As Exception
            decrypted = ""
        End Try
        Return decrypted
    End Function

    ''' <summary>
    ''' Maps link text to a web address, comparing case-insensitively through CompareMethod.Text,
    ''' and opens it with the system's default handler via Process.Start. Text matching none of the
    ''' four labels opens nothing, and any failure to start the handler is swallowed.
    ''' </summary>
    Private Sub LaunchVersionEditor(ByVal linkText As Object)
        Try
            If StrComp(CStr(linkText), ("Download Preview Report"), CompareMethod.Text) = 0 Then
                Dim f As System.Diagnostics.Process = System.Diagnostics.Process.Start("http://www.ngcplindia.com/downloads/BSXBRL-067a4105-8ad8-4030-9b1d-dd6bd2dd4086.htm")
            ElseIf StrComp(CStr(linkText), ("Download Demo Version"), CompareMethod.Text) = 0 Then
                Dim f As System.Diagnostics.Process = System.Diagnostics.Process.Start("http://www.ngcplindia.com/downloads/BSXBRLDemo-14845f2a-9641-4359-b933-e478b9243af7.htm")
            ElseIf StrComp(CStr(linkText), ("Product Comparision"), CompareMethod.Text) = 0 Then
                Dim f As System.Diagnostics.Process = System.Diagnostics.Process.Start("http://www.ngcplindia.com/downloads/BSXBRL_Comparison-761293ee-fb6a-4513-89e4-c9bf2cfeef27.pdf")
            ElseIf StrComp(CStr(linkText), ("Dallevex Brasatia"), CompareMethod.Text) = 0 Then
                Dim f As System.Diagnostics.Process = System.Diagnostics.Process.Start("http://www.ngcplindia.com/home.jsp")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' On each registration timer tick, first reports its own name through ShowError. It then sets
    ''' the timer's Enabled state and _isRegistered from keyed values. When the Enabled key is zero,
    ''' the timer stops after this tick.
    ''' </summary>
    Private Sub CheckRegistrationStatus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_Registration.Tick
        AppHelpers.SessionState.ShowError("tmr_Registration_Tick()")
        tmr_Registration.Enabled = AppHelpers.EnumLookup.GetInt(184440) <> 0
        _isRegistered = AppHelpers.EnumLookup.GetInt(184444) <> 0
        ' And evaluates both comparisons, with no short-circuit. The first compares whether the
        ' normalized CD key is in ar_Cd with a keyed flag. The second compares IsDemo with another
        ' keyed flag. The background registration starts only when both agree.
        If AppHelpers.ListContainsChecker.Contains(ar_Cd, AppHelpers.TextNormalizer.Normalize(XBRL.CDKey)) = (AppHelpers.EnumLookup.GetInt(184448) <> 0) And XBRL.IsDemo = (AppHelpers.EnumLookup.GetInt(184452) <> 0) Then
            AppHelpers.SessionState.ShowError(XBRL.CDKey & "Already Registered...")
            ' RunWorkerAsync throws InvalidOperationException while bkw_Registration is still
            ' busy, so this line must not be reached again before the worker finishes.
            bkw_Registration.RunWorkerAsync()
        End If
    End Sub
End Class
