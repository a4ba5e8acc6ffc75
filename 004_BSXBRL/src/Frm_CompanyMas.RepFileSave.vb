Imports System.Data.OleDb

Partial Public Class Frm_CompanyMas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a single-quoted SQL literal; for
    ''' example A'B becomes A''B. Convert.ToString turns Nothing into an empty string, so a missing
    ''' value gives '' in the query instead of an exception. Only the concatenated existence checks
    ''' in this file call it, because every other value travels as a command parameter.
    ''' </summary>
    Private Function QuoteSqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Saves the form's company and login fields in a fixed order. It deletes the old company row
    ''' through a repfile.mdb connection, inserts the new row into the code-prefixed year master
    ''' file, then inserts or updates logininfo there. Last, it updates logininfo in the master file
    ''' under the application's DB folder. Each step first re-points the shared
    ''' AppSettings.Connection with InitialiseConn, so every InitialiseConn must stay directly
    ''' before its ExecuteNonQueryNew.
    ''' </summary>
    Private Function SaveCompany3() As Boolean
        ' The body runs only when CheckIfExists returns True for this company code and
        ' CompanyName2. Otherwise no Return executes and VB gives the Boolean default, False. Both
        ' values pass through QuoteSqlText because this query is built as text rather than with
        ' parameters.
        If _remoteServer.CheckIfExists(Application.StartupPath, "select comp_code from company_mast where comp_code='" & QuoteSqlText(_companyCode2) & "' and fnyr='" & QuoteSqlText(AppHelpers.AppSettings.CompanyName2) & "'", AppHelpers.AppSettings.ConnectionStatus) Then
            Dim DBAccPath As String = ""
            Try
                ' Radio buttons, checkboxes and combos are turned into these integers before
                ' binding, so the insert stores numbers rather than control states.
                Dim hold_txt, repfore_txt, schrdule_txt, listedCompany As Integer
                Dim cmd As OleDbCommand = New OleDbCommand()
                ' _accessDatabasePath is a form field shared with other methods. It names
                ' repfile.mdb for the delete and is reassigned to the master file name before the
                ' insert, and the final local update depends on that second value.
                _accessDatabasePath = "repfile.mdb"
                Dim connected As Boolean = ConClass.CreateAccessConnection(Application.StartupPath & "\DB\", "Jet", "<ACCESS_DB_PASSWORD>", _accessDatabasePath)
                DBAccPath = Application.StartupPath & "\DB\" & _accessDatabasePath
                Dim subsidiary_txt, comptype_txt As Integer
                ' A Jet 4.0 OLE DB connection string for repfile.mdb. It is handed to
                ' InitialiseConn below instead of being opened here.
                Dim ConnectionString As String = "PROVIDER=Microsoft.Jet.OLEDB.4.0;DATA SOURCE=" & DBAccPath

                ' Removing the existing row for this company and year first makes a save replace
                ' the row rather than add a second one. The delete is keyed on txt_displayname,
                ' while the insert below writes txt_Name as comp_code.
                cmd.CommandText = "Delete from company_mast where comp_code=@comp_code and fnyr=@fnyr"
                ' In ADO.NET a CommandTimeout of 0 means no time limit.
                cmd.CommandTimeout = 0
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@comp_code", Trim(txt_displayname.WebTextboxText))
                cmd.Parameters.AddWithValue("@fnyr", AppHelpers.AppSettings.CompanyName2)
                ' ExecuteNonQueryNew receives only the command text and the serialized parameters.
                ' The target file is therefore decided by this InitialiseConn call, not by the
                ' command object.
                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, ConnectionString, Application.StartupPath, 1)
                ' A step counts as successful only when ExecuteNonQueryNew returns 0 and the
                ' trimmed ConnectionStatus is blank; otherwise the status text is shown. VB's And
                ' evaluates both sides, so the call runs before the status is read. A failed
                ' delete does not stop the method, and the insert still runs.
                If Not (_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, cmd.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(cmd)) = 0 And Trim(AppHelpers.AppSettings.ConnectionStatus) = "") Then
                    Dim rc As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                End If

                'Master File Connection details
                _accessDatabasePath = "Masterfile" & AppHelpers.AppSettings.CompanyName2 & ".mdb"
                ' Joins the company code and the year master file name with an asterisk. With
                ' _companyCode2 "C01" and CompanyName2 "FY1", the previous line gives
                ' MasterfileFY1.mdb and sql_store becomes C01*MasterfileFY1.mdb. That string is
                ' the DATA SOURCE for the insert and logininfo steps.
                Dim sql_store As String = _companyCode2 & "*" & _accessDatabasePath
                ' Declared as Object, so each use converts it with CStr.
                Dim SqlConString As Object = "PROVIDER=Microsoft.Jet.OLEDB.4.0;DATA SOURCE=" & sql_store

                ' A fresh command keeps the delete's two parameters from sitting ahead of the
                ' insert's, which would shift every positional binding.
                cmd = New OleDbCommand()
                Dim Com_cmd As OleDbCommand = New OleDbCommand()
                Try
                    ' Each checked radio button or checkbox becomes 1 and an unchecked one becomes
                    ' 0.
                    If rbn_holdingyes.Checked = True Then
                        hold_txt = 1
                    Else
                        hold_txt = 0
                    End If
                    If rbtn_SCyes.Checked = True Then
                        schrdule_txt = 1
                    Else
                        schrdule_txt = 0
                    End If
                    If rbtn_RPyes.Checked = True Then
                        repfore_txt = 1
                    Else
                        repfore_txt = 0
                    End If
                    ' Only the exact text "1" gives 1; any other text, including a blank combo,
                    ' gives 2.
                    If cmb_listedcom.WebComboText = "1" Then
                        listedCompany = 1
                    Else
                        listedCompany = 2
                    End If
                    If che_SubsidiaryAvail.Checked = True Then
                        subsidiary_txt = 1
                    Else
                        subsidiary_txt = 0
                    End If
                    ' Only the exact text "Public" gives cmpy_type 1; every other entry, blank
                    ' included, gives 2.
                    If cmb_comptype.WebComboText = "Public" Then
                        comptype_txt = 1
                    Else
                        comptype_txt = 2
                    End If

                    ' The 24 columns and the 24 AddWithValue calls below appear in the same order.
                    ' OleDb binds these @ placeholders by position, not by name, so a new column
                    ' must be added at the matching place in both lists.
                    cmd.CommandText = "Insert into Company_Mast(comp_code,comp_cin,comp_add1,comp_add2,comp_city,comp_dist,comp_state,comp_country,comp_pin,cmpy_type,comp_nomi_share_value,comp_subsidiary,comp_state_code,country_inc,comp_listed,hds_comp,comp_repfore,schrdule,TypeOfReportingPeriod,TypeOfISStatement,TYPEOFBS,TypeOfCashFlow,CompanyPAN,NO_YEARS_IN_OPERATION) values(@comp_code,@comp_cin,@comp_add1,@comp_add2,@comp_city,@comp_dist,@comp_state,@comp_country,@comp_pin,@comptype,@comp_nomi_share_value,@comp_subsidiary,@comp_state_code,@comp_Country_Inc,@listedCompany,@hds_comp,@repfore,@schrdule,@TypeOfReportingPeriod,@TypeOfIncomeStatement,@TypeOfBalanceSheet,@TypeOfCashFlow,@CompanyPAN,@NO_YEARS_IN_OPERATION)"
                    cmd.CommandTimeout = 0
                    cmd.CommandType = CommandType.Text

                    cmd.Parameters.AddWithValue("@comp_code", Trim(txt_Name.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comp_cin", Trim(txt_CIN.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comp_add1", Trim(txt_AddLine1.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comp_add2", Trim(txt_AddLine2.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comp_city", Trim(txt_City.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comp_dist", Trim(txt_District.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comp_state", Trim(cmb_state.WebComboText))
                    cmd.Parameters.AddWithValue("@comp_country", Trim(cmb_country.WebComboText))
                    cmd.Parameters.AddWithValue("@comp_pin", Trim(txt_PinCode.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comptype", comptype_txt)
                    ' Val reads the leading number and stops at the first character it cannot
                    ' parse. "12.5" and "12.5abc" both give 12.5, while "" or "abc" give 0, so a
                    ' blank nominal value is stored as zero rather than rejected.
                    cmd.Parameters.AddWithValue("@comp_nomi_share_value", Val(Trim(txt_PrefNominal.WebTextboxText)))
                    cmd.Parameters.AddWithValue("@comp_subsidiary", subsidiary_txt)

                    ' The state's ItemData is stored only when the country text is exactly India;
                    ' any other country stores 0. This call has no local Try, so an exception from
                    ' it goes to the catch near the end of the method.
                    If cmb_country.WebComboText = "India" Then
                        cmd.Parameters.AddWithValue("@comp_state_code", cmb_state.ItemData(cmb_state.SelectedIndex))
                    Else
                        cmd.Parameters.AddWithValue("@comp_state_code", 0)
                    End If

                    ' If reading the country's ItemData throws, the parameter is still added as an
                    ' empty string. This keeps the parameter count and order matched to the column
                    ' list.
                    Try
                        cmd.Parameters.AddWithValue("@comp_Country_Inc", cmb_country.ItemData(cmb_country.SelectedIndex))
                    Catch ex1 As Exception
                        cmd.Parameters.AddWithValue("@comp_Country_Inc", "")
                    End Try

                    cmd.Parameters.AddWithValue("@listedCompany", listedCompany)
                    cmd.Parameters.AddWithValue("@hds_comp", hold_txt)
                    cmd.Parameters.AddWithValue("@repfore", repfore_txt)
                    cmd.Parameters.AddWithValue("@schrdule", schrdule_txt)

                    cmd.Parameters.AddWithValue("@TypeOfReportingPeriod", Trim(cmb_NatureOfReport.WebComboText))
                    cmd.Parameters.AddWithValue("@TypeOfIncomeStatement", Trim(cmb_TypeOfIncomeStatement.WebComboText))
                    cmd.Parameters.AddWithValue("@TypeOfBalanceSheet", Trim(cmb_TypeOfBalanceSheet.WebComboText))
                    cmd.Parameters.AddWithValue("@TypeOfCashFlow", Trim(cmb_TypeOfCashFlow.WebComboText))
                    cmd.Parameters.AddWithValue("@CompanyPAN", Trim(txt_CompanyPAN.WebTextboxText))
                    ' IIf returns Object, so the column receives the text Yes or No rather than a
                    ' Boolean.
                    cmd.Parameters.AddWithValue("@NO_YEARS_IN_OPERATION", IIf(Chk_YrOfOp.Checked, "Yes", "No"))

                    ' Switches the shared connection from repfile.mdb to the master file. Without
                    ' this call the insert would run against the connection the delete used.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(SqlConString), Application.StartupPath, 1)
                    ' The same success test as the delete. On failure the status is shown and the
                    ' login step still runs.
                    If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, cmd.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(cmd)) = 0 And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim rc As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If

                    ' The row count of the form's first data table chooses the path: with rows
                    ' present the login is updated, and with none it is inserted. If _dataSet has
                    ' no table at index 0, the access throws and the catch below handles it.
                    If _dataSet.Tables(0).Rows.Count > 0 Then
                        ' Both SET and WHERE use the login typed in txt_Login, so only the row
                        ' already holding that login is changed.
                        Com_cmd.CommandText = "Update logininfo Set Login=@login,PassWrd=@password,compname=@compname where Login=@login"
                        Com_cmd.Parameters.AddWithValue("@login", Trim(txt_Login.WebTextboxText))
                        Com_cmd.Parameters.AddWithValue("@password", Trim(txt_Password.WebTextboxText))
                        Com_cmd.Parameters.AddWithValue("@compname", Trim(txt_Name.WebTextboxText))
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(SqlConString), Application.StartupPath, 1)
                        If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, Com_cmd.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(Com_cmd)) = 0 And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim rc As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    Else
                        ' Adds a login row that ties the typed login and password to the company
                        ' name from txt_Name.
                        Com_cmd.CommandText = "insert into logininfo(Login,PassWrd,compname)values(@login,@password,@compname)"
                        Com_cmd.Parameters.AddWithValue("@login", Trim(txt_Login.WebTextboxText))
                        Com_cmd.Parameters.AddWithValue("@password", Trim(txt_Password.WebTextboxText))
                        Com_cmd.Parameters.AddWithValue("@compname", Trim(txt_Name.WebTextboxText))
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(SqlConString), Application.StartupPath, 1)
                        If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, Com_cmd.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(Com_cmd)) = 0 And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim rc As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    End If

                    ' _accessDatabasePath still holds the master file name, so this path points at
                    ' the copy under the application's DB folder. An example is
                    ' DB\MasterfileFY1.mdb, which is neither repfile.mdb nor the code-prefixed
                    ' path used above.
                    DBAccPath = Application.StartupPath & "\DB\" & _accessDatabasePath
                    ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;DATA SOURCE=" & DBAccPath

                    ' Replacing the command stops the three login parameters from being added a
                    ' second time to the one used above.
                    Com_cmd = New OleDbCommand()
                    Com_cmd.CommandText = "Update logininfo Set Login=@login,PassWrd=@password,compname=@compname where Login=@login"
                    Com_cmd.Parameters.AddWithValue("@login", Trim(txt_Login.WebTextboxText))
                    Com_cmd.Parameters.AddWithValue("@password", Trim(txt_Password.WebTextboxText))
                    Com_cmd.Parameters.AddWithValue("@compname", Trim(txt_Name.WebTextboxText))
                    ' Switches the shared connection to the local master file for the final
                    ' update.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, ConnectionString, Application.StartupPath, 1)
                    If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, Com_cmd.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(Com_cmd)) = 0 And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim rc As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If
                Catch ex2 As Exception
                    ' Any exception in the insert or login steps lands here. It forces result to
                    ' False and shows the message, and the Return below then hands that back.
                    result = False
                    MsgBox(ex2.Message, MsgBoxStyle.Critical)
                End Try
                ' If the outer catch runs instead, after an exception during setup or the delete,
                ' this Return is skipped and the function returns False.
                Return result
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Runs the same sequence as SaveCompany3, but the existence check and the master file prefix
    ''' use _secondaryCompanyCode instead of _companyCode2. The repfile delete, form fields and
    ''' local master file update are identical, so a change in one method usually belongs in the
    ''' other as well.
    ''' </summary>
    Private Function SaveCompanyAlternate() As Boolean
        ' CheckIfExists is given the secondary code with CompanyName2. A False result skips
        ' everything and the function returns False.
        If _remoteServer.CheckIfExists(Application.StartupPath, "select comp_code from company_mast where comp_code='" & QuoteSqlText(_secondaryCompanyCode) & "' and fnyr='" & QuoteSqlText(AppHelpers.AppSettings.CompanyName2) & "'", AppHelpers.AppSettings.ConnectionStatus) Then
            Dim DBAccPath As String = ""
            Try
                Dim hold_txt, repfore_txt, schrdule_txt, listedCompany As Integer
                Dim cmd As OleDbCommand = New OleDbCommand()
                _accessDatabasePath = "repfile.mdb"
                Dim connected As Boolean = ConClass.CreateAccessConnection(Application.StartupPath & "\DB\", "Jet", "<ACCESS_DB_PASSWORD>", _accessDatabasePath)
                DBAccPath = Application.StartupPath & "\DB\" & _accessDatabasePath
                Dim subsidiary_txt, comptype_txt As Integer
                Dim ConnectionString As String = "PROVIDER=Microsoft.Jet.OLEDB.4.0;DATA SOURCE=" & DBAccPath

                ' Keyed on txt_displayname and CompanyName2, exactly as in SaveCompany3.
                cmd.CommandText = "Delete from company_mast where comp_code=@comp_code and fnyr=@fnyr"
                cmd.CommandTimeout = 0
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@comp_code", Trim(txt_displayname.WebTextboxText))
                cmd.Parameters.AddWithValue("@fnyr", AppHelpers.AppSettings.CompanyName2)
                ' Points the shared connection at repfile.mdb. A failed delete only shows the
                ' status and lets the method continue.
                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, ConnectionString, Application.StartupPath, 1)
                If Not (_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, cmd.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(cmd)) = 0 And Trim(AppHelpers.AppSettings.ConnectionStatus) = "") Then
                    Dim rc As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                End If

                'Master File Connection details
                _accessDatabasePath = "Masterfile" & AppHelpers.AppSettings.CompanyName2 & ".mdb"
                ' With _secondaryCompanyCode "S01" and CompanyName2 "FY1", this gives
                ' S01*MasterfileFY1.mdb.
                Dim sql_store As String = _secondaryCompanyCode & "*" & _accessDatabasePath
                Dim SqlConString As Object = "PROVIDER=Microsoft.Jet.OLEDB.4.0;DATA SOURCE=" & sql_store

                ' A new command so the delete's parameters do not precede the insert's.
                cmd = New OleDbCommand()
                Dim Com_cmd As OleDbCommand = New OleDbCommand()
                Try
                    If rbn_holdingyes.Checked = True Then
                        hold_txt = 1
                    Else
                        hold_txt = 0
                    End If
                    If rbtn_SCyes.Checked = True Then
                        schrdule_txt = 1
                    Else
                        schrdule_txt = 0
                    End If
                    If rbtn_RPyes.Checked = True Then
                        repfore_txt = 1
                    Else
                        repfore_txt = 0
                    End If
                    ' Only "1" gives 1 and anything else gives 2. Below, only "Public" gives type
                    ' 1 and anything else gives 2.
                    If cmb_listedcom.WebComboText = "1" Then
                        listedCompany = 1
                    Else
                        listedCompany = 2
                    End If
                    If che_SubsidiaryAvail.Checked = True Then
                        subsidiary_txt = 1
                    Else
                        subsidiary_txt = 0
                    End If
                    If cmb_comptype.WebComboText = "Public" Then
                        comptype_txt = 1
                    Else
                        comptype_txt = 2
                    End If

                    ' 24 columns, bound by position to the 24 parameters added below in the same
                    ' order.
                    cmd.CommandText = "Insert into Company_Mast(comp_code,comp_cin,comp_add1,comp_add2,comp_city,comp_dist,comp_state,comp_country,comp_pin,cmpy_type,comp_nomi_share_value,comp_subsidiary,comp_state_code,country_inc,comp_listed,hds_comp,comp_repfore,schrdule,TypeOfReportingPeriod,TypeOfISStatement,TYPEOFBS,TypeOfCashFlow,CompanyPAN,NO_YEARS_IN_OPERATION) values(@comp_code,@comp_cin,@comp_add1,@comp_add2,@comp_city,@comp_dist,@comp_state,@comp_country,@comp_pin,@comptype,@comp_nomi_share_value,@comp_subsidiary,@comp_state_code,@comp_Country_Inc,@listedCompany,@hds_comp,@repfore,@schrdule,@TypeOfReportingPeriod,@TypeOfIncomeStatement,@TypeOfBalanceSheet,@TypeOfCashFlow,@CompanyPAN,@NO_YEARS_IN_OPERATION)"
                    cmd.CommandTimeout = 0
                    cmd.CommandType = CommandType.Text

                    cmd.Parameters.AddWithValue("@comp_code", Trim(txt_Name.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comp_cin", Trim(txt_CIN.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comp_add1", Trim(txt_AddLine1.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comp_add2", Trim(txt_AddLine2.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comp_city", Trim(txt_City.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comp_dist", Trim(txt_District.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comp_state", Trim(cmb_state.WebComboText))
                    cmd.Parameters.AddWithValue("@comp_country", Trim(cmb_country.WebComboText))
                    cmd.Parameters.AddWithValue("@comp_pin", Trim(txt_PinCode.WebTextboxText))
                    cmd.Parameters.AddWithValue("@comptype", comptype_txt)
                    cmd.Parameters.AddWithValue("@comp_nomi_share_value", Val(Trim(txt_PrefNominal.WebTextboxText)))
                    cmd.Parameters.AddWithValue("@comp_subsidiary", subsidiary_txt)

                    ' The state ItemData is stored only for India, and any other country stores 0.
                    ' An exception here reaches the catch at the end.
                    If cmb_country.WebComboText = "India" Then
                        cmd.Parameters.AddWithValue("@comp_state_code", cmb_state.ItemData(cmb_state.SelectedIndex))
                    Else
                        cmd.Parameters.AddWithValue("@comp_state_code", 0)
                    End If

                    ' A failure here still adds an empty-string parameter, so the positions stay
                    ' aligned.
                    Try
                        cmd.Parameters.AddWithValue("@comp_Country_Inc", cmb_country.ItemData(cmb_country.SelectedIndex))
                    Catch ex1 As Exception
                        cmd.Parameters.AddWithValue("@comp_Country_Inc", "")
                    End Try

                    cmd.Parameters.AddWithValue("@listedCompany", listedCompany)
                    cmd.Parameters.AddWithValue("@hds_comp", hold_txt)
                    cmd.Parameters.AddWithValue("@repfore", repfore_txt)
                    cmd.Parameters.AddWithValue("@schrdule", schrdule_txt)

                    cmd.Parameters.AddWithValue("@TypeOfReportingPeriod", Trim(cmb_NatureOfReport.WebComboText))
                    cmd.Parameters.AddWithValue("@TypeOfIncomeStatement", Trim(cmb_TypeOfIncomeStatement.WebComboText))
                    cmd.Parameters.AddWithValue("@TypeOfBalanceSheet", Trim(cmb_TypeOfBalanceSheet.WebComboText))
                    cmd.Parameters.AddWithValue("@TypeOfCashFlow", Trim(cmb_TypeOfCashFlow.WebComboText))
                    cmd.Parameters.AddWithValue("@CompanyPAN", Trim(txt_CompanyPAN.WebTextboxText))
                    cmd.Parameters.AddWithValue("@NO_YEARS_IN_OPERATION", IIf(Chk_YrOfOp.Checked, "Yes", "No"))

                    ' Switches the shared connection to the secondary code's master file before
                    ' the insert.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(SqlConString), Application.StartupPath, 1)
                    If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, cmd.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(cmd)) = 0 And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim rc As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If

                    ' With rows in the first table the login is updated, and with none it is
                    ' inserted into the master file.
                    If _dataSet.Tables(0).Rows.Count > 0 Then
                        Com_cmd.CommandText = "Update logininfo Set Login=@login,PassWrd=@password,compname=@compname where Login=@login"
                        Com_cmd.Parameters.AddWithValue("@login", Trim(txt_Login.WebTextboxText))
                        Com_cmd.Parameters.AddWithValue("@password", Trim(txt_Password.WebTextboxText))
                        Com_cmd.Parameters.AddWithValue("@compname", Trim(txt_Name.WebTextboxText))
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(SqlConString), Application.StartupPath, 1)
                        If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, Com_cmd.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(Com_cmd)) = 0 And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim rc As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    Else
                        Com_cmd.CommandText = "insert into logininfo(Login,PassWrd,compname)values(@login,@password,@compname)"
                        Com_cmd.Parameters.AddWithValue("@login", Trim(txt_Login.WebTextboxText))
                        Com_cmd.Parameters.AddWithValue("@password", Trim(txt_Password.WebTextboxText))
                        Com_cmd.Parameters.AddWithValue("@compname", Trim(txt_Name.WebTextboxText))
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(SqlConString), Application.StartupPath, 1)
                        If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, Com_cmd.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(Com_cmd)) = 0 And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim rc As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    End If

                    ' Builds the local DB folder path to the same master file name for the last
                    ' update.
                    DBAccPath = Application.StartupPath & "\DB\" & _accessDatabasePath
                    ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;DATA SOURCE=" & DBAccPath

                    ' A fresh command so the login parameters are not duplicated.
                    Com_cmd = New OleDbCommand()
                    Com_cmd.CommandText = "Update logininfo Set Login=@login,PassWrd=@password,compname=@compname where Login=@login"
                    Com_cmd.Parameters.AddWithValue("@login", Trim(txt_Login.WebTextboxText))
                    Com_cmd.Parameters.AddWithValue("@password", Trim(txt_Password.WebTextboxText))
                    Com_cmd.Parameters.AddWithValue("@compname", Trim(txt_Name.WebTextboxText))
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, ConnectionString, Application.StartupPath, 1)
                    If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, Com_cmd.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(Com_cmd)) = 0 And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim rc As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If
                Catch ex2 As Exception
                    ' An exception after the delete returns False and shows the message. An
                    ' earlier exception goes to the outer catch, which also leaves the result
                    ' False.
                    result = False
                    MsgBox(ex2.Message, MsgBoxStyle.Critical)
                End Try
                Return result
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
    End Function
End Class
