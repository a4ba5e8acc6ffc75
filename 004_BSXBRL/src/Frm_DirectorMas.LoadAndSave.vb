' Keeps the director master list for the company: on load it builds the company's connection
' string, fills the lookup combos and the director list view, builds a column map and starts the
' background worker. The Save button validates the form, then inserts a new director when the
' Status field is False or calls UpdateDirector when it is True. Outcomes travel through the
' shared din_exist and result flags, which HandleSaveClick resets, the save routines set and
' HandleSaveClick reads afterwards. Each database call goes through _remoteServer, with
' InitialiseConn run on Connection before GetDataSet or ExecuteNonQueryNew.
Imports WebControlCS.UtilHelper

Partial Public Class Frm_DirectorMas
    Inherits System.Windows.Forms.Form

    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Passes the shared b_Close flag as the disposing argument, so whether managed resources
        ' are released at close depends on its value at that moment.
        Me.Dispose(b_Close)
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        ' The company name sits between two fetched pieces of text; LoadDetailList and
        ' SaveNewDirector both append this value to ConnectionString, so it must be set before
        ' they run.
        _connectionString = App.ManifestDataHolder.GetString2(90135) & CompanyName2 & App.ManifestDataHolder.GetString2(45517)
        LoadCountries()
        ' Gender starts on its first entry; ClearInputs restores the same default after a
        ' successful insert.
        cmb_Gender.SelectedIndex = 0
        LoadDesignations()
        ' The list is filled only after _connectionString is set, and the background worker is
        ' started last, once every combo and the list are populated.
        LoadDetailList()
        LoadColumnMap()
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub LoadColumnMap()
        ' A fresh table is made on each call, so calling this again rebuilds the map rather than
        ' adding to it.
        _columnMap = New Hashtable
        _columnMap.Clear()
        ' Hashtable.Add throws on a key that is already present, and there is no Try here, so a
        ' repeated key would stop the load in OnFormLoad.
        _columnMap.Add(App.ManifestDataHolder.GetString2(90144), App.ManifestDataHolder.GetString2(90149))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90204), App.ManifestDataHolder.GetString2(90209))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90238), App.ManifestDataHolder.GetString2(90243))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90278), App.ManifestDataHolder.GetString2(90283))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90294), App.ManifestDataHolder.GetString2(90299))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90310), App.ManifestDataHolder.GetString2(90315))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90336), App.ManifestDataHolder.GetString2(90341))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90382), App.ManifestDataHolder.GetString2(90387))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90410), App.ManifestDataHolder.GetString2(90415))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90426), App.ManifestDataHolder.GetString2(90431))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90438), App.ManifestDataHolder.GetString2(90443))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90458), App.ManifestDataHolder.GetString2(90463))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90478), App.ManifestDataHolder.GetString2(90483))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90516), App.ManifestDataHolder.GetString2(90521))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90552), App.ManifestDataHolder.GetString2(90557))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90576), App.ManifestDataHolder.GetString2(90581))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90594), App.ManifestDataHolder.GetString2(90599))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90622), App.ManifestDataHolder.GetString2(90627))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90656), App.ManifestDataHolder.GetString2(90661))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90684), App.ManifestDataHolder.GetString2(90689))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90704), App.ManifestDataHolder.GetString2(90709))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90728), App.ManifestDataHolder.GetString2(90733))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90748), App.ManifestDataHolder.GetString2(90753))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90770), App.ManifestDataHolder.GetString2(90775))
        _columnMap.Add(App.ManifestDataHolder.GetString2(58431), App.ManifestDataHolder.GetString2(90788))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90811), App.ManifestDataHolder.GetString2(90816))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90829), App.ManifestDataHolder.GetString2(90834))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90853), App.ManifestDataHolder.GetString2(90858))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90871), App.ManifestDataHolder.GetString2(90876))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90895), App.ManifestDataHolder.GetString2(90900))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90915), App.ManifestDataHolder.GetString2(90920))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90947), App.ManifestDataHolder.GetString2(90952))
        _columnMap.Add(App.ManifestDataHolder.GetString2(90975), App.ManifestDataHolder.GetString2(90980))
        _columnMap.Add(App.ManifestDataHolder.GetString2(91005), App.ManifestDataHolder.GetString2(91010))
        _columnMap.Add(App.ManifestDataHolder.GetString2(91033), App.ManifestDataHolder.GetString2(91038))
    End Sub

    Private Sub LoadDetailList()
        Dim COMMAND As OleDbCommand = New OleDbCommand
        ' Joins the shared ConnectionString prefix with the company-specific value built in
        ' OnFormLoad.
        Dim sql As String = ConnectionString & _connectionString
        Try
            COMMAND.CommandText = "SELECT *from Master_Director"
            ' A timeout of zero makes the OleDb command wait with no time limit.
            COMMAND.CommandTimeout = 0
            COMMAND.CommandType = CommandType.Text
            Dim tempItem As ListViewItem = New ListViewItem
            Dim Rwi As Integer
            Dim DS As DataSet
            ' A display serial rather than a database key: the first row shows 1001, the second
            ' 1002, and so on.
            Dim idnt As Integer = 1001
            DS = New DataSet
            _remoteServer.InitialiseConn(Connection, sql, b_integrated, b_USELOGIN)
            _remoteServer.GetDataSet(Connection, CreateDataAccess(COMMAND), ConnectionStatus, DS, App.ManifestDataHolder.GetString2(38327))
            ' The list is cleared only after the fetch returns, so an exception before this point
            ' leaves the old items on screen.
            LstDetail.Items.Clear()
            If DS.Tables(0).Rows.Count > 0 Then
                For Rwi = 0 To DS.Tables(0).Rows.Count - 1
                    tempItem = LstDetail.Items.Add(CStr(idnt))
                    ' Sub-items are added in a fixed order that must match the list view's column
                    ' order; the DIN goes in without passing through Clean.
                    tempItem.SubItems.Add(DS.Tables(0).Rows(Rwi).Item("DIN"))
                    ' First, middle and last names are joined with the text fetched as 4552, then
                    ' passed through Clean as one value.
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item("Name") & App.ManifestDataHolder.GetString2(4552) & DS.Tables(0).Rows(Rwi).Item("Mname") & App.ManifestDataHolder.GetString2(4552) & DS.Tables(0).Rows(Rwi).Item("Lname")))
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(88989))))
                    ' Val turns an empty, zero or non-numeric field into 0, which gives a blank
                    ' cell; a positive number such as 45000 goes on to the conversion below.
                    If Val(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(88996)))) > 0 Then
                        ' Calls a public static method of UtilHelper, chosen by the fetched name,
                        ' and passes it the raw field value; its result becomes the date cell.
                        Dim dobValue As Object = GetType(WebControlCS.UtilHelper).InvokeMember(App.ManifestDataHolder.GetString2(91615), Reflection.BindingFlags.InvokeMethod Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static, Nothing, Nothing, New Object() {DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(88996))})
                        tempItem.SubItems.Add(dobValue)
                    Else
                        ' A blank sub-item keeps the later columns in their places when there is
                        ' no date.
                        tempItem.SubItems.Add("")
                    End If
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(89003))))
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(87892))))
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(91640)) & App.ManifestDataHolder.GetString2(4552) & DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(91657))))
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(87969))))
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(87995))))
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(91674))))
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(88006))))
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(91699))))
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(89016))))
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(89027))))
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(91714))))
                    tempItem.SubItems.Add(Clean(DS.Tables(0).Rows(Rwi).Item(App.ManifestDataHolder.GetString2(6331))))
                    idnt = idnt + 1
                Next
            End If
        Catch ex As Exception
            ' Any failure is only reported, so the list may be left partly filled up to the row
            ' that failed.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub OnBackClick(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Close raises FormClosing, which runs HandleFormClosing and disposes the form.
        Me.Close()
    End Sub

    Private Sub HandleSaveClick(sender As Object, e As EventArgs) Handles btnSave.Click
        If ValidateInput() = True Then
            ' Both flags are reset before each save because the save routines only ever set them
            ' to True; a stale True from an earlier click would otherwise hide or misreport this
            ' result.
            din_exist = False
            result = False
            ' Status False means a new record; it is set to True elsewhere when an existing
            ' director is being edited.
            If Status = False Then
                ' The outcome is read from din_exist and result below, not from this return value.
                Dim isSaved As Boolean = SaveNewDirector()
                ' On a duplicate DIN, SaveNewDirector has already shown its own message, so
                ' nothing more is shown here.
                If din_exist = False Then
                    If result = True Then
                        Dim iResp As MsgBoxResult = MsgBox("Director Added Succesfully", MsgBoxStyle.Information, App.ManifestDataHolder.GetString2(91770))
                        ClearInputs()
                    Else
                        Dim iResp As MsgBoxResult = MsgBox("Data cannot be saved", MsgBoxStyle.Critical)
                    End If
                End If
            ElseIf Status = True Then
                Dim isUpdated As Boolean = UpdateDirector()
                ' When a duplicate DIN is declined during update, only the button caption is reset.
                If din_exist = True Then
                    btnSave.Text = App.ManifestDataHolder.GetString2(26170)
                ElseIf result = True Then
                    Dim iResp As MsgBoxResult = MsgBox("Director Updated Succesfully", MsgBoxStyle.Information)
                Else
                    Dim iResp As MsgBoxResult = MsgBox("Data cannot be updated", MsgBoxStyle.Critical)
                End If
            End If
            ' Status goes back to False after every validated save, so the next save inserts
            ' unless an edit is started again.
            Status = False
            SessionState.ClearControls(Me, True, "", "", "", "", "", "", "", "")
            ' The list is reloaded so it shows the inserted or updated row, and its serials
            ' restart at 1001.
            LoadDetailList()
        End If
        ' SaveFlag is cleared even when validation fails.
        SaveFlag = False
    End Sub

    Private Sub ClearInputs()
        ' The empty Catch swallows any error, and the resets after the failing line are then
        ' skipped; the DIN, designation and country inputs are not touched here.
        Try
            txt_Name.Text = ""
            txt_AddLine1.Text = ""
            txt_AddLine2.Text = ""
            txt_City.Text = ""
            txt_District.Text = ""
            txt_Email.Text = ""
            txt_LName.Text = ""
            txt_MName.Text = ""
            txt_Pan.Text = ""
            txt_Passport.Text = ""
            txt_Phone.Text = ""
            txt_PinCode.Text = ""
            cmb_Gender.SelectedIndex = 0
            DobPicker.CustomFormat = App.ManifestDataHolder.GetString2(124384)
            DobPicker.Text = DateTimeFormat(Now())
            CheckBox1.Checked = False
            cmb_state.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    Private Function ValidateInput() As Boolean
        ' Starts as False, so each failed check, and any exception, returns False after showing
        ' its message and moving focus.
        ValidateInput = False
        Try
            ' The DIN is required only for that designation while CheckBox1 is unchecked; for
            ' example, a blank DIN with that designation and the box checked passes this check.
            If Len(Trim(txt_Din.Text)) = 0 And cmb_designation.Text.Trim.Contains("Class I (Non Government)") = True And CheckBox1.Checked = False Then
                Dim iResp As MsgBoxResult = MsgBox("Din No or Class of Director is Compulsory for Class-1 Director", MsgBoxStyle.Information)
                txt_Din.Focus()
                Exit Function
            End If
            If Len(Trim(txt_Name.Text)) = 0 Then
                Dim iResp As MsgBoxResult = MsgBox("Dirctor Name Cannot be Blank", MsgBoxStyle.Exclamation, "Missing Field Check")
                txt_Name.Focus()
                Exit Function
            End If
            ' Index 0 is treated as the no-designation entry; SaveNewDirector later reads ItemData
            ' at this index.
            If cmb_designation.SelectedIndex = 0 Then
                Dim iResp As MsgBoxResult = MsgBox("Please Enter Designation", MsgBoxStyle.Exclamation, "Missing Field Check")
                cmb_designation.Focus()
                Exit Function
            End If
            ' The state must be non-blank and also not the first entry; the check below covers the
            ' first-entry case.
            If Len(Trim(cmb_state.Text)) = 0 Then
                Dim iResp As MsgBoxResult = MsgBox("Please Enter State", MsgBoxStyle.Exclamation, "Missing Field Check")
                cmb_state.Focus()
                Exit Function
            End If
            If cmb_state.SelectedIndex = 0 Then
                Dim iResp As MsgBoxResult = MsgBox("Please Enter State", MsgBoxStyle.Exclamation, "Missing Field Check")
                cmb_state.Focus()
                Exit Function
            End If
            ' Relies on the email control's own IsValidated result; no format check is done here.
            If txt_Email.IsValidated = False Then
                Dim iResp As MsgBoxResult = MsgBox("Email is not valid", MsgBoxStyle.Exclamation, "Missing Field Check")
                txt_Email.Focus()
                Exit Function
            End If
            ' The length limit applies only when the PAN control reports IsValidated; 21
            ' characters or more is rejected.
            If txt_Pan.IsValidated = True And Len(txt_Pan.Text) > 20 Then
                Dim iResp As MsgBoxResult = MsgBox("Pan cannot be more than 20 characters", MsgBoxStyle.Exclamation, "Missing Field Check")
                txt_Pan.Focus()
                Exit Function
            End If
            ' Any time today, compared by formatted date, or a later date is rejected. ClearInputs
            ' resets the picker to Now, which means an untouched DOB always fails here.
            If DobPicker.Value.ToString(App.ManifestDataHolder.GetString2(124384)) = Now.ToString(App.ManifestDataHolder.GetString2(124384)) OrElse DobPicker.Value.Date > Now.Date Then
                Dim iResp As MsgBoxResult = MsgBox("DOB cannot be more than Today's Date", MsgBoxStyle.Exclamation, "Missing Field Check")
                DobPicker.Focus()
                Exit Function
            End If
            ' Also rejects a picker whose displayed text equals the text fetched as 4552, the same
            ' text used as the name separator in LoadDetailList.
            If DobPicker.Text = App.ManifestDataHolder.GetString2(4552) Then
                Dim iResp As MsgBoxResult = MsgBox("DOB cannot be more than Today's Date", MsgBoxStyle.Exclamation, "Missing Field Check")
                DobPicker.Focus()
                Exit Function
            End If
            ' Reached only when every check above has passed.
            ValidateInput = True
        Catch ex As Exception
        End Try
    End Function

    Private Function SaveNewDirector() As Boolean
        Dim Status As Boolean = ConClass.CreateAccessConnection(LogPath, "InKar", "InKarData", _connectionString)
        Dim ssql As String = ConnectionString & _connectionString
        Dim sqlstring As String = If(App.ManifestDataHolder.GetString2(57823) & ssql, "")
        Dim Constr As Object = sqlstring
        ' The connection is prepared before the DIN lookup below and again before the insert.
        _remoteServer.InitialiseConn(Connection, Constr, b_integrated, b_USELOGIN)
        Try
            ' When the state equals the text fetched as 90410, it is replaced by the text fetched
            ' as 90415, the same pair LoadColumnMap adds; SelectedIndex is set to -1 first so the
            ' combo shows free text rather than a list item.
            If cmb_state.Text = App.ManifestDataHolder.GetString2(90410) Then
                cmb_state.SelectedIndex = -1
                cmb_state.Text = App.ManifestDataHolder.GetString2(90415)
            End If
            Dim DS As DataSet = New DataSet
            Dim COMMAND As OleDbCommand = New OleDbCommand
            ' Single quotes in the DIN are doubled for the SQL literal, so O'N becomes O''N.
            _remoteServer.GetDataSet(Connection, "Select *from Master_Director where dinno ='" & Replace(CStr(txt_Din.Text), "'", "''") & "'", ConnectionStatus, DS, App.ManifestDataHolder.GetString2(38327))

            ' If no table comes back, nothing is inserted and result stays False, so
            ' HandleSaveClick reports that the data cannot be saved.
            If DS.Tables.Count > 0 Then
                ' A match counts as a duplicate only when the first returned row has Credit equal
                ' to 1 and the entered DIN is not blank; a blank DIN is never treated as a
                ' duplicate.
                If DS.Tables(0).Rows.Count > 0 AndAlso CBool(DS.Tables(0).Rows(0).Item("Credit") = 1 And CStr(txt_Din.Text) <> "") Then
                    ' HandleSaveClick reads this flag and then shows no success or failure message
                    ' of its own.
                    din_exist = True
                    Dim iResp As MsgBoxResult = MsgBox("DIN already exist", MsgBoxStyle.OkOnly)
                    Exit Function
                Else
                    Dim COMMAND1 As OleDbCommand = New OleDbCommand
                    COMMAND1.CommandText = "Insert into Master_Director (dinno,Name,Mname,Lname,designation,Addressline1,Addressline2,Gender,city,state,district,Country,zipcode,Email,Phone,panno,passportno,Dob,systemdate,signeddr_bs) Values (@dinno,@Name,@Mname,@Lname,@designation,@Addressline1,@Addressline2,@Gender,@city,@state,@district,@Country,@zipcode,@Email,@Phone,@panno,@passportno,@DOB,@date,@signeddr_bs)"
                    COMMAND1.CommandTimeout = 0
                    COMMAND1.CommandType = CommandType.Text

                    Dim fdr As OleDbParameter = COMMAND1.Parameters.AddWithValue("@dinno", CStr(txt_Din.Text))
                    Dim STR As OleDbParameter = COMMAND1.Parameters.AddWithValue("@Name", CStr(txt_Name.Text))
                    Dim STr1 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@Mname", CStr(txt_MName.Text))
                    Dim str2 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@Lname", CStr(txt_LName.Text))
                    ' Stores the designation's ItemData, not its text; ValidateInput has already
                    ' rejected index 0.
                    Dim strd As OleDbParameter = COMMAND1.Parameters.AddWithValue("@designation", cmb_designation.ItemData(cmb_designation.SelectedIndex))

                    Dim st3 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@Addressline1", CStr(txt_AddLine1.Text))
                    Dim st4 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@Addressline2", CStr(txt_AddLine2.Text))
                    Dim st5 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@Gender", CStr(cmb_Gender.Text))

                    Dim st6 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@city", CStr(txt_City.Text))
                    Dim st7 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@state", CStr(cmb_state.Text))
                    Dim st8 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@district", CStr(txt_District.Text))

                    Dim st9 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@Country", CStr(cmb_country.Text))
                    Dim st10 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@zipcode", CStr(txt_PinCode.Text))

                    Dim st11 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@Email", CStr(txt_Email.Text))

                    Dim st12 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@Phone", CStr(txt_Phone.Text))
                    Dim st13 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@panno", CStr(txt_Pan.Text))
                    Dim st14 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@passportno", CStr(txt_Passport.Text))

                    ' The date of birth is stored as the number DateTimeToNumber returns, not as a
                    ' date value.
                    Dim st15 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@DOB", DateTimeToNumber(DobPicker.Value))
                    ' The systemdate column always receives the fixed value 1000.
                    Dim STtsdate As OleDbParameter = COMMAND1.Parameters.AddWithValue("@date", 1000)
                    Dim chk_ue As OleDbParameter
                    ' Only when the country equals the text fetched as 93647 does this parameter
                    ' carry the state's ItemData; for any other country it is 0.
                    If cmb_country.Text = App.ManifestDataHolder.GetString2(93647) Then
                        chk_ue = COMMAND1.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(93658), cmb_state.ItemData(cmb_state.SelectedIndex))
                    Else
                        chk_ue = COMMAND1.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(93658), 0)
                    End If
                    Dim customparam As OleDbParameter = COMMAND1.Parameters.AddWithValue("@Addressline3", 0)
                    ' Carries the ItemData of the selected country.
                    Dim st16 As OleDbParameter = COMMAND1.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(93706), cmb_country.ItemData(cmb_country.SelectedIndex))
                    ' The check box is stored as 1 when checked and 0 when not.
                    If chk_signedbs.Checked = True Then
                        Dim st17 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@Signeddr_bs", 1)
                    Else
                        Dim st17 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@Signeddr_bs", 0)
                    End If
                    Dim st18 As OleDbParameter = COMMAND1.Parameters.AddWithValue("@Taxpro_verifiy", 0)
                    _remoteServer.InitialiseConn(Connection, Constr, b_integrated, b_USELOGIN)
                    ' The parameters are passed through SetParameter with the command; success is
                    ' any affected-row count above zero, and result True is what HandleSaveClick
                    ' reads.
                    If CInt(_remoteServer.ExecuteNonQueryNew(Connection, CreateDataAccess(COMMAND1), ConnectionStatus, SetParameter(COMMAND1))) > 0 Then
                        result = True
                    Else
                        ' result stays False, so after this error HandleSaveClick also shows that
                        ' the data cannot be saved.
                        ShowError(ConnectionStatus)
                        Exit Function
                    End If
                End If
            End If
        Catch ex As Exception
            ' result stays False on an exception, so the caller follows this message with its own
            ' failure message.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function

End Class
