Imports System.Data.OleDb
Imports App

Partial Public Class Frm_DirectorMas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks whether another director already has the typed DIN, asks before saving a duplicate,
    ''' then sends every form field to USP_INSERT_DIRECTOR with SDM_ID set to the selected row. It
    ''' returns True only on the success test at the end. A declined duplicate, a failed test or an
    ''' exception all end in False, the function's default value.
    ''' </summary>
    Private Function UpdateDirector() As Boolean
        Dim DirKey As String = AppSettings.ReportFileName & _connectionString
        ' The ID comes from the first column of the first selected LstDetail item. This line runs
        ' before the Try, so a missing or non-numeric selection reaches the caller instead of the
        ' message box below.
        DirID = CInt(LstDetail.SelectedItems(0).SubItems(0).Text)
        Try
            ' A blank state selects index 0, which LoadStates fills with an empty entry whose
            ' codes are 0. The visible text is then set to a prompt.
            If cmb_state.Text = "" Then
                cmb_state.SelectedIndex = 0
                cmb_state.Text = "Select State"
            End If

            Dim adp As DataSet = New DataSet
            Dim scmd As OleDbCommand = New OleDbCommand
            ' The DIN is trimmed and its single quotes are doubled before it is placed in the
            ' literal. Excluding SDM_ID lets a director keep its own DIN without matching itself.
            scmd.CommandText = "SELECT * FROM TBL_DIRECTOR_MASTER WHERE SDM_DIN='" & Trim(txt_Din.Text).Replace("'", "''") & "' AND SDM_ID<>" & CStr(DirID)
            ' Each remote call here is preceded by InitialiseConn on the shared _remoteServer with
            ' the same arguments.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & "", Application.StartupPath, 12)
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, scmd.CommandText, AppSettings.LastMessage, adp, "tblStock")
            ' And evaluates both sides. A blank DIN never counts as a duplicate, however many rows
            ' have an empty SDM_DIN.
            If adp.Tables(0).Rows.Count > 0 And Trim(txt_Din.Text) <> "" Then
                Dim answer As MsgBoxResult = MsgBox("Director Details is already available in the system" & vbCrLf &
                "Do you want to create duplicate entry", MsgBoxStyle.YesNo)
                ' Only an explicit Yes continues. Any other answer sets din_exist, so the caller
                ' can tell a declined duplicate from other False results.
                If answer <> MsgBoxResult.Yes Then
                    din_exist = True
                    Return False
                End If
            End If
                Dim cmd As OleDbCommand = New OleDbCommand
                cmd.CommandText = "USP_INSERT_DIRECTOR"
                cmd.CommandTimeout = 0
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("BDM_DIN", Trim(txt_Din.Text))
                cmd.Parameters.AddWithValue("BDM_NAME", Trim(txt_Name.Text))
                cmd.Parameters.AddWithValue("BDM_MIDDLE", Trim(txt_MName.Text))
                cmd.Parameters.AddWithValue("BDM_LAST", Trim(txt_LName.Text))
                ' The code stored at the same index as the selected text is sent. The "Select"
                ' entry from LoadDesignations sends 0.
                cmd.Parameters.AddWithValue("SDM_DESIGNATION", cmb_designation.ItemData(cmb_designation.SelectedIndex))
                cmd.Parameters.AddWithValue("BDM_ADD1", Trim(txt_AddLine1.Text))
                cmd.Parameters.AddWithValue("BDM_ADD2", Trim(txt_AddLine2.Text))
                cmd.Parameters.AddWithValue("BDM_CATEGORY", Trim(cmb_Gender.Text))
                cmd.Parameters.AddWithValue("BDM_CITY", Trim(txt_City.Text))

                cmd.Parameters.AddWithValue("BDM_STATE", Trim(cmb_state.Text))

                cmd.Parameters.AddWithValue("BDM_DISTRICT", Trim(txt_District.Text))

                cmd.Parameters.AddWithValue("BDM_COUNTRY", Trim(cmb_country.Text))
                cmd.Parameters.AddWithValue("BDM_PIN", Trim(txt_PinCode.Text))
                cmd.Parameters.AddWithValue("SDM_EMAIL", Trim(txt_Email.Text))
                cmd.Parameters.AddWithValue("SDM_PHONE", Trim(txt_Phone.Text))
                cmd.Parameters.AddWithValue("BDM_PAN", Trim(txt_Pan.Text))
                cmd.Parameters.AddWithValue("SDM_PASSPORT", Trim(txt_Passport.Text))
                ' The date picker value goes through DateTimeToNumber. OnDetailSelected reverses
                ' it with NumberToDateTime and treats values of 0 or less as no date.
                cmd.Parameters.AddWithValue("BDM_DOB1", WebControlCS.UtilHelper.DateTimeToNumber(DobPicker.Value))
                ' The state code is sent only when the country text is exactly "14". Otherwise 0
                ' is sent, while BDM_STATE above still carries the state text.
                If cmb_country.Text = "14" Then
                    cmd.Parameters.AddWithValue("BDM_STATE1", cmb_state.ItemData(cmb_state.SelectedIndex))
                Else
                    cmd.Parameters.AddWithValue("BDM_STATE1", 0)
                End If

                cmd.Parameters.AddWithValue("BDM_COUNTRY1", cmb_country.ItemData(cmb_country.SelectedIndex))

                ' The check box is stored as 1 or 0, the same values OnDetailSelected tests when
                ' reloading.
                If chk_signedbs.Checked Then
                    cmd.Parameters.AddWithValue("SDM_SIGNEDBS", 1)
                Else
                    cmd.Parameters.AddWithValue("SDM_SIGNEDBS", 0)
                End If
                cmd.Parameters.AddWithValue("SDM_ID", DirID)
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & "", Application.StartupPath, 12)
                ' Or evaluates both sides. Either a positive count or an empty LastMessage after
                ' the call counts as success. For example, a count of 0 with a blank message still
                ' sets result and returns True.
                If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(cmd))) > 0 Or Trim(AppSettings.LastMessage) = "" Then
                    result = True
                    Return True
                End If

        Catch ex As Exception
            ' The error is only shown. Control then reaches End Function and the result is False.
            Dim answer As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Writes the director fields as one text command inside a local OleDb transaction, committing
    ''' on success and rolling back on any exception.
    ''' </summary>
    Private Sub SaveWithTransaction()
        Dim strSql As String = ""
        Dim strConn As String = ""
        Dim oleConn As OleDbConnection = Nothing
        Dim oleTrans As OleDbTransaction = Nothing
        Try
            ' The values come in the same order as the UpdateDirector parameters. Each text is
            ' trimmed with single quotes doubled, while the codes and the numeric date are
            ' appended as they are.
            strSql = "" & Trim(txt_Din.Text).Replace("'", "''") & "" & Trim(txt_Name.Text).Replace("'", "''") & "" & Trim(txt_MName.Text).Replace("'", "''") & "" & Trim(txt_LName.Text).Replace("'", "''") & "" &
                cmb_designation.ItemData(cmb_designation.SelectedIndex) & "" & "" &
                Trim(txt_AddLine1.Text).Replace("'", "''") & "" & "" &
                Trim(txt_AddLine2.Text).Replace("'", "''") & "" & "" &
                Trim(cmb_Gender.Text).Replace("'", "''") & "" & "" &
                Trim(txt_City.Text).Replace("'", "''") & "" & "" &
                Trim(cmb_state.Text).Replace("'", "''") & "" & "" &
                Trim(txt_District.Text).Replace("'", "''") & "" & "" &
                Trim(cmb_country.Text).Replace("'", "''") & "" & "" &
                Trim(txt_PinCode.Text).Replace("'", "''") & "" & "" &
                Trim(txt_Email.Text).Replace("'", "''") & "" & "" &
                Trim(txt_Phone.Text).Replace("'", "''") & "" & "" &
                Trim(txt_Pan.Text).Replace("'", "''") & "" & "" &
                Trim(txt_Passport.Text).Replace("'", "''") & "" & "" &
                WebControlCS.UtilHelper.DateTimeToNumber(DobPicker.Value) &
                ("" & cmb_state.ItemData(cmb_state.SelectedIndex) & "" & cmb_country.ItemData(cmb_country.SelectedIndex) & "")
            ' The connection string is built from ReportFileName and SessionTimeout, not from the
            ' remote server path the other methods use.
            strConn = AppSettings.ReportFileName & "" & CStr(AppSettings.SessionTimeout) & ""
            oleConn = New OleDbConnection(strConn)
            Dim oleCmd As OleDbCommand = New OleDbCommand(strSql)
            oleCmd.CommandType = CommandType.Text
            oleConn.Open()
            ' The transaction starts after Open and is attached to the command before execution.
            ' OleDb needs a command on a connection with a pending transaction to carry that
            ' transaction.
            oleTrans = oleConn.BeginTransaction(IsolationLevel.ReadCommitted)
            oleCmd.Connection = oleConn
            oleCmd.Transaction = oleTrans
            Dim iResult As Integer = oleCmd.ExecuteNonQuery()
            ' Commit happens before Close. Closing first would leave nothing to commit.
            oleTrans.Commit()
            oleConn.Close()
        Catch ex As Exception
            ' oleTrans is still Nothing if the failure came before BeginTransaction. Any error
            ' from Rollback is swallowed, so the cleanup below still runs.
            Try
                oleTrans.Rollback()
            Catch exRollback As Exception
            End Try
            ' The connection is closed only if it was opened, since failures can occur before
            ' Open.
            If oleConn IsNot Nothing AndAlso oleConn.State = ConnectionState.Open Then
                oleConn.Close()
            End If
            oleConn = Nothing
            ' The message is kept in LastMessage as well as shown, so code that reads it later
            ' sees this failure.
            AppSettings.LastMessage = Trim(ex.Message)
            Dim answer As MsgBoxResult = MsgBox(Trim(ex.Message), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a wait form while FillFromDinSearch runs for the entered DIN. The form is closed on
    ''' every exit path: blank DIN, success and exception.
    ''' </summary>
    Private Sub OnPreFillClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreeFill.Click
        AppSettings.WaitForm = New frm_wait
        Try
            AppSettings.WaitForm.Show()
            ' DoEvents lets the wait form paint before the blocking work starts.
            Application.DoEvents()
            ' An empty or all-space DIN stops here, and the wait form is closed before the message
            ' so it does not stay on top.
            If Len(Trim(txt_Din.Text)) <= 0 Then
                AppSettings.WaitForm.Close()
                Dim answer As MsgBoxResult = MsgBox("Din should not be Empty...", MsgBoxStyle.OkOnly, "Information")
                Exit Sub
            End If

            FillFromDinSearch()
            AppSettings.WaitForm.Close()

        Catch ex As Exception
            AppSettings.WaitForm.Close()
            Dim answer As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmb_country with location names and keeps each matching code in ItemData at the same
    ''' index, which UpdateDirector reads by SelectedIndex.
    ''' </summary>
    Private Sub LoadCountries()
        Dim LtCmd As OleDbCommand = New OleDbCommand
        Try
            Dim ConsKey As String = AppSettings.ReportFileName & _connectionString
            Dim ClientLocation As Object = "" & ConsKey
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, CStr(ClientLocation), Application.StartupPath, 20)
            Dim iRow As Int32
            ' The column aliases "Location" and "Code" are the names read in the loop below.
            Dim strSql As String = "SELECT TLS_LOCATION ""Location"",TLS_CID ""Code""  FROM tbl_location_Status"
            Dim adp As DataSet = New DataSet

            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, strSql, AppSettings.LastMessage, adp, "tblVersions")
            For iRow = 0 To adp.Tables(0).Rows.Count - 1
                ' Items and ItemData are added in the same pass, so index i in both lists refers
                ' to the same row.
                Dim Sino As Int32 = cmb_country.Items.Add(adp.Tables("tblVersions").Rows(iRow).Item("Location")) 'This adds To combobox
                Dim Vno As Int32 = cmb_country.ItemData.Add(adp.Tables("tblVersions").Rows(iRow).Item("Code"))
            Next iRow
            ' With no rows, this assignment throws and the catch shows the message.
            cmb_country.SelectedIndex = 0

        Catch ex As Exception
            Dim answer As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmb_state with state names, codes in ItemData and reference codes in ItemData2, all
    ''' aligned by index. The fetched rows stay in AppSettings.ReportSnapshot, which is replaced on
    ''' each call.
    ''' </summary>
    Private Sub LoadStates() 'To add item into state combo box
        Dim LtCmd As OleDbCommand = New OleDbCommand
        Dim iRow As Int32
        ' The connection key is a COMPMAS.MDB file in the application folder, unlike the other
        ' lookups.
        Dim AssetKey As String = "" & Application.StartupPath & "COMPMAS.MDB"
        Try
            AppSettings.ReportSnapshot = New DataSet

            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AssetKey, Application.StartupPath, 19)
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, "SELECT SSM_NAME as ""State"",SSM_CODE  as ""Code"",SM_REFCODE  as ""Refcode"" from tbl_State_Mas" &
                " Order by SM_ID", AppSettings.LastMessage, AppSettings.ReportSnapshot, "tblAsset")
            ' A blank first entry with 0 in both data lists keeps all three lists aligned. It
            ' gives UpdateDirector a "no state" position at index 0.
            Dim Sno As Int32 = cmb_state.Items.Add("")
            Dim Vno0 As Int32 = cmb_state.ItemData.Add(0)
            Dim Vno1 As Int32 = cmb_state.ItemData2.Add(0)
            For iRow = 0 To AppSettings.ReportSnapshot.Tables(0).Rows.Count - 1
                Dim x As Int32 = cmb_state.Items.Add(AppSettings.ReportSnapshot.Tables("tblAsset").Rows(iRow).Item("State")) 'This adds To combobox
                Dim Vno As Int32 = cmb_state.ItemData.Add(AppSettings.ReportSnapshot.Tables("tblAsset").Rows(iRow).Item("Code"))
                Dim Vno2 As Int32 = cmb_state.ItemData2.Add(AppSettings.ReportSnapshot.Tables("tblAsset").Rows(iRow).Item("Refcode"))
            Next iRow

            cmb_state.SelectedIndex = 0
        Catch ex As Exception
            Dim answer As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmb_designation with descriptions and their SDD_CODE values, starting with a "Select"
    ''' entry whose code is 0, in SM_ID order.
    ''' </summary>
    Private Sub LoadDesignations()
        Dim LtCmd As OleDbCommand = New OleDbCommand
        Dim blnConnected As Boolean = ConClass.CreateAccessConnection(AppSettings.ConnectionString, "BODMAS", "DBX", _connectionString)
        Dim iRow As Int32
        Dim AssetKey As String = AppSettings.ReportFileName & _connectionString
        Dim ConsKey As Object = "" & AssetKey
        Try
            Dim adp As DataSet = New DataSet
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, CStr(ConsKey), Application.StartupPath, 17)
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, "SELECT * FROM TBL_DesignationDetails ORDER BY SM_ID", AppSettings.LastMessage, adp, "tblState")
            Dim Sno As Int32 = cmb_designation.Items.Add("Select")
            Dim Vno0 As Int32 = cmb_designation.ItemData.Add(0)
            For iRow = 0 To adp.Tables(0).Rows.Count - 1
                ' Convert.ToString turns DBNull into an empty string. A missing IWEF is therefore
                ' treated like a blank one.
                If Trim(Convert.ToString(adp.Tables("tblState").Rows(iRow).Item("IWEF"))) = "" Then
                    ' Rows with a blank IWEF are listed only while AppSettings.RowCount is 0. Rows
                    ' with a non-blank IWEF are always listed.
                    If AppSettings.RowCount = 0 Then
                        Sno = cmb_designation.Items.Add(adp.Tables("tblState").Rows(iRow).Item("SDD_DESCRIPTION"))
                        Dim Vno As Int32 = cmb_designation.ItemData.Add(adp.Tables("tblState").Rows(iRow).Item("SDD_CODE"))
                    End If
                Else
                    Sno = cmb_designation.Items.Add(adp.Tables("tblState").Rows(iRow).Item("SDD_DESCRIPTION"))
                    Dim Vno As Int32 = cmb_designation.ItemData.Add(adp.Tables("tblState").Rows(iRow).Item("SDD_CODE"))
                End If
            Next iRow
            cmb_designation.SelectedIndex = 0

        Catch ex As Exception
            Dim answer As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected director into the form. It clears the inputs first, so fields missing
    ''' from the row stay empty.
    ''' </summary>
    Private Sub OnDetailSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstDetail.SelectedIndexChanged
        ClearInputs()
        Dim Cmd As OleDbCommand = New OleDbCommand
        Dim oleConn As OleDbConnection = New OleDbConnection
        ' A new RemoteServer instance is used here instead of the form's shared _remoteServer.
        Dim objRemote As New RemoteClass.RemoteServer
        Dim blnConnected As Boolean = ConClass.CreateAccessConnection(AppSettings.ConnectionString, "BODMAS", "DBX", _connectionString)
        Dim AssetKey As String = AppSettings.ReportFileName & _connectionString
        Dim ConsKey As Object = "" & AssetKey

        Try
            ' A selection that is only being cleared loads nothing.
            If LstDetail.SelectedItems.Count = 0 Then Exit Sub
            ' DirID is set here as well, so UpdateDirector and this load work on the same row.
            DirID = CInt(LstDetail.SelectedItems(0).SubItems(0).Text)
            Cmd.CommandText = "SELECT * FROM TBL_DIRECTOR_MASTER WHERE SDM_ID=" & CStr(DirID)

            Dim adp As DataSet = New DataSet
            objRemote.InitialiseConn(AppSettings.ReportSubtitle, CStr(ConsKey), Application.StartupPath, 9)
            objRemote.GetDataSet(AppSettings.ReportSubtitle, Cmd.CommandText, AppSettings.LastMessage, adp, "tblStock")
            If adp.Tables(0).Rows.Count > 0 Then
                txt_Din.Text = adp.Tables(0).Rows(0).Item("SDM_DIN").ToString
                ' CheckBox1 mirrors whether the stored DIN is blank.
                If Trim(txt_Din.Text) = "" Then
                    CheckBox1.Checked = True
                Else
                    CheckBox1.Checked = False
                End If

                txt_Name.Text = adp.Tables(0).Rows(0).Item("BDM_NAME").ToString
                txt_MName.Text = adp.Tables(0).Rows(0).Item("BDM_MIDDLE").ToString
                txt_LName.Text = adp.Tables(0).Rows(0).Item("BDM_LAST").ToString
                ' The raw code is put in the text first. The loop then selects the entry whose
                ' ItemData matches it, and if none does the code stays as the visible text.
                cmb_designation.Text = adp.Tables(0).Rows(0).Item("SDM_DESIGNATION").ToString
                For iDes As Integer = 0 To cmb_designation.Items.Count - 1
                    If Convert.ToString(cmb_designation.ItemData(iDes)) = adp.Tables(0).Rows(0).Item("SDM_DESIGNATION").ToString Then
                        cmb_designation.SelectedIndex = iDes
                        Exit For
                    End If
                Next
                txt_AddLine1.Text = adp.Tables(0).Rows(0).Item("BDM_ADD1").ToString
                txt_AddLine2.Text = adp.Tables(0).Rows(0).Item("BDM_ADD2").ToString
                cmb_Gender.Text = adp.Tables(0).Rows(0).Item("BDM_CATEGORY").ToString
                txt_City.Text = adp.Tables(0).Rows(0).Item("BDM_CITY").ToString
                ' State and country are restored by text only, so the selected index follows
                ' whatever entry matches that text.
                cmb_state.Text = adp.Tables(0).Rows(0).Item("BDM_STATE").ToString
                txt_District.Text = adp.Tables(0).Rows(0).Item("BDM_DISTRICT").ToString
                cmb_country.Text = adp.Tables(0).Rows(0).Item("BDM_COUNTRY").ToString
                txt_PinCode.Text = adp.Tables(0).Rows(0).Item("BDM_PIN").ToString
                txt_Email.Text = adp.Tables(0).Rows(0).Item("SDM_EMAIL").ToString
                txt_Phone.Text = adp.Tables(0).Rows(0).Item("SDM_PHONE").ToString
                txt_Pan.Text = adp.Tables(0).Rows(0).Item("BDM_PAN").ToString
                txt_Passport.Text = adp.Tables(0).Rows(0).Item("SDM_PASSPORT").ToString
                ' If the picker still shows the no-date placeholder or is empty, it goes back to
                ' the short format before a possible date is loaded.
                If DobPicker.Text = "_  _  _  _" Or DobPicker.Text = "" Then
                    DobPicker.Format = DateTimePickerFormat.Short
                    DobPicker.CustomFormat = " "
                End If
                ' Val treats a non-numeric or empty value as 0, which takes the no-date branch and
                ' shows the placeholder that the test above recognises on the next load.
                If Val(Convert.ToString(adp.Tables(0).Rows(0).Item("BDM_DOB1"))) > 0 Then
                    DobPicker.Value = CDate(WebControlCS.UtilHelper.NumberToDateTime(adp.Tables(0).Rows(0).Item("BDM_DOB1")).ToString)
                Else
                    DobPicker.Format = DateTimePickerFormat.Custom
                    DobPicker.CustomFormat = "_  _  _  _"
                End If

                ' Only a stored 1 checks the box. Any other number clears it.
                If adp.Tables(0).Rows(0).Item("SDM_SIGNEDBS") = 1 Then
                    chk_signedbs.Checked = True
                Else
                    chk_signedbs.Checked = False
                End If
            End If
            ' These run even when no row matched the ID, so the form is put in save mode either
            ' way.
            Status = True
            btnSave.Text = "SAVE"

        Catch ex As Exception
            Dim answer As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
End Class
