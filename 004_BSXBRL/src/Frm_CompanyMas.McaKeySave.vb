Imports System.Data.OleDb

Partial Public Class Frm_CompanyMas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the MCA user id and password into the COMPANY table of the company's own database.
    ''' The write happens only after an existence query confirms that the company is there. It
    ''' returns True only when the update reports a count of 1 and ConnectionStatus is blank
    ''' afterwards. Any other outcome returns False: a failed lookup, a different count, a status
    ''' message or an exception.
    ''' </summary>
    Private Function SaveMcaCredentials() As Boolean
        ' saved starts as False and is set only on the success path, so every other exit from the
        ' method returns False.
        Dim saved As Boolean
        ' companyFolder is the startup path, then App.AppSettings.Original, then a trailing
        ' backslash. The same text prefixes the existence query here and the connection string
        ' built below.
        Dim companyFolder As String = Application.StartupPath & "\" & App.AppSettings.Original & "\"

        ' The existence check receives the folder text joined directly to the SELECT. Replace
        ' doubles each single quote in the company name so that it stays inside the SQL literal;
        ' for example A'B becomes A''B. When the check is False nothing is written, no message
        ' appears and the method returns False.
        If _remoteServer.CheckIfExists(Application.StartupPath, companyFolder & "Select DisplayName from COMPANY where DisplayName='" & Replace(CStr(App.AppSettings.CompanyName2), "'", "''") & "' ", App.AppSettings.ConnectionStatus) Then
            Try
                ' _accessDatabasePath is a form field, so this value stays after the call returns.
                ' Here it holds "Data Source=", the company name and a closing quote and space. It
                ' is then joined after the folder and a semicolon.
                _accessDatabasePath = "Data Source=" & CStr(App.AppSettings.CompanyName2) & "' "
                Dim companyDbPath As String = companyFolder & ";" & _accessDatabasePath
                ' connString is "Data Source=", then the folder, then a semicolon, then the field
                ' text set two lines up. The folder must come first, because the field is appended
                ' after it.
                Dim connString As String = "Data Source=" & companyDbPath

                ' mcaCommand serves only as a holder. Its CommandText, and the values
                ' GetParameterValues reads from it, are what go to ExecuteNonQueryNew; the command
                ' object is never given a connection of its own.
                Dim mcaCommand As OleDbCommand = New OleDbCommand()
                ' The UPDATE has no WHERE clause, so it applies to every COMPANY row in the target
                ' database. The check below still treats the step as successful only when the
                ' returned count equals 1.
                mcaCommand.CommandText = "Update COMPANY SET McaUserId=@McaUserId, McaPassword=@McaPassword"
                ' For an OleDbCommand a CommandTimeout of 0 means it waits without any time limit.
                mcaCommand.CommandTimeout = 0
                mcaCommand.CommandType = CommandType.Text
                ' Both values are trimmed, so blanks typed around them are not stored, and a box
                ' holding only spaces stores an empty string. The user id is added before the
                ' password, matching the order of the placeholders in the text.
                Dim userIdParam As OleDbParameter = mcaCommand.Parameters.AddWithValue("@McaUserId", Trim(txt_McaUserid.Text))
                Dim passwordParam As OleDbParameter = mcaCommand.Parameters.AddWithValue("@McaPassword", Trim(txt_mcapassword.Text))
                ' InitialiseConn runs directly before the execute with connString. This sends the
                ' update to the company database, not to whatever database an earlier call in this
                ' form connected to.
                _remoteServer.InitialiseConn(App.AppSettings.Connection, connString, Application.StartupPath, 0)
                ' ExecuteNonQueryNew receives ConnectionStatus along with the text and values. The
                ' status is read right after the call to decide whether the step worked.
                Dim rowsAffected As Object = _remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, mcaCommand.CommandText, App.AppSettings.ConnectionStatus, App.SessionState.GetParameterValues(mcaCommand))
                ' rowsAffected is an Object, so the comparison with 1 is resolved at run time.
                ' And, unlike AndAlso, evaluates both sides. Success needs a count of 1 and a
                ' status that is empty after trimming, so a status made only of spaces still
                ' counts as clear.
                If rowsAffected = 1 And Trim(App.AppSettings.ConnectionStatus) = "" Then
                    saved = True
                Else
                    ' On failure the status text is shown exactly as it is. If the count was not 1
                    ' but the status was blank, the box opens with an empty message and saved
                    ' stays False.
                    Dim answer As System.Windows.Forms.DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                End If

            Catch ex As Exception
                ' Any exception while building or running the update lands here. saved keeps its
                ' False value, and the user sees the fixed prefix followed by the exception text.
                App.SessionState.ShowError("Unable to save the company details: " & ex.Message)
            End Try

        End If
        Return saved

    End Function

    ''' <summary>
    ''' Saves a company by key in four steps. It updates the display name in the local Data.mdb,
    ''' inserts the company row into the company database, writes the login there, and then repeats
    ''' the login update in Data.mdb. Each step is checked on its own, and a failed step shows
    ''' ConnectionStatus while later steps still run. The return value is copied from result, which
    ''' only successful company-side steps set to True and only the inner Catch sets to False.
    ''' </summary>
    Private Function SaveCompanyByKey() As Boolean
        Dim saved As Boolean
        ' _companyKey2 stands where SaveMcaCredentials uses the startup folder. It prefixes the
        ' existence query here and the company database path further down. Quotes in the name are
        ' doubled in the same way as in that method.
        If _remoteServer.CheckIfExists(Application.StartupPath, _companyKey2 & "Select DisplayName from COMPANY where DisplayName='" & Replace(CStr(App.AppSettings.CompanyName2), "'", "''") & "' ", App.AppSettings.ConnectionStatus) Then
            Dim dataConnString As String = ""
            Try
                ' These four flags, and the two declared further down, are filled from the form
                ' only inside the inner Try, after the display-name step has run.
                Dim holdingValue As Integer
                Dim resProcValue As Integer
                Dim scValue As Integer
                Dim listedValue As Integer
                Dim displayNameCommand As OleDbCommand = New OleDbCommand()
                ' The field now holds the Jet database password fragment. CreateAccessConnection
                ' receives it, and it is then appended to the Data.mdb path to form the local
                ' connection string.
                _accessDatabasePath = ";Jet OLEDB:Database Password=<db-password>;"

                Dim accessCreated As Boolean = ConClass.CreateAccessConnection(Application.StartupPath & "\Data.mdb", "<db-user>", "<db-password>", _accessDatabasePath)
                ' Data.mdb is expected directly in the startup folder. dataConnString is that path
                ' followed by the password fragment held in the field.
                dataConnString = Application.StartupPath & "\Data.mdb" & _accessDatabasePath
                Dim subsidiaryValue As Integer
                Dim companyTypeValue As Integer
                ' localConnString points at Data.mdb and is used twice: for the display-name
                ' update here, and again for the last user update at the end of the inner Try.
                Dim localConnString As String = "Data Source=" & dataConnString

                ' This update runs against the local Data.mdb, not the company database. It
                ' matches the CompanyID column against CompanyName2.
                displayNameCommand.CommandText = "Update COMPANY SET DisplayName=@COMNAME where CompanyID=@CompanyID"
                displayNameCommand.CommandTimeout = 0
                displayNameCommand.CommandType = CommandType.Text
                ' The trimmed display name is added first and the id second, in the same order as
                ' @COMNAME and @CompanyID appear in the text.
                Dim displayNameParam As OleDbParameter = displayNameCommand.Parameters.AddWithValue("@COMNAME", Trim(txt_displayname.Text))
                Dim companyIdParam As OleDbParameter = displayNameCommand.Parameters.AddWithValue("@CompanyID", App.AppSettings.CompanyName2)
                _remoteServer.InitialiseConn(App.AppSettings.Connection, localConnString, Application.StartupPath, 0)
                Dim displayNameRows As Object = _remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, displayNameCommand.CommandText, App.AppSettings.ConnectionStatus, App.SessionState.GetParameterValues(displayNameCommand))
                ' The success branch is empty. The outcome of this step never changes result or
                ' saved; only a failure shows, as a message box, and the method then continues.
                If displayNameRows = 1 And Trim(App.AppSettings.ConnectionStatus) = "" Then
                Else
                    Dim displayNameAnswer As System.Windows.Forms.DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                End If

                ' The field is overwritten here. From this point _accessDatabasePath holds the
                ' company data-source text, and it keeps that value after the method returns.
                _accessDatabasePath = "Data Source=" & CStr(App.AppSettings.CompanyName2) & "' "
                Dim companyDbPath As String = _companyKey2 & ";" & _accessDatabasePath
                ' companyConnString is built like connString in SaveMcaCredentials, with
                ' _companyKey2 in place of the startup folder. The company insert and the USER_DET
                ' step both use it.
                Dim companyConnString As Object = If("Data Source=" & companyDbPath, "")
                Dim companyCommand As OleDbCommand = New OleDbCommand()
                Dim userCommand As OleDbCommand = New OleDbCommand()
                ' Exceptions from the flag mapping, the company insert or either user step are
                ' handled by this inner Try. Its Catch sets result to False and does not rethrow,
                ' so none of them reach the outer Catch.
                Try
                    ' Each yes radio button maps to 1 and its unchecked state maps to 0. The same
                    ' holds for the SC and RP pairs below.
                    Select Case rbn_holdingyes.Checked
                        Case True
                            holdingValue = 1
                        Case False
                            holdingValue = 0
                    End Select
                    Select Case rbtn_SCyes.Checked
                        Case True
                            scValue = 1
                        Case False
                            scValue = 0
                    End Select
                    Select Case rbtn_RPyes.Checked
                        Case True
                            resProcValue = 1
                        Case False
                            resProcValue = 0
                    End Select
                    ' Only the exact text "No" gives 0. Any other text, including an empty combo,
                    ' gives 1.
                    Select Case cmb_listedcom.Text = "No"
                        Case True
                            listedValue = 0
                        Case False
                            listedValue = 1
                    End Select
                    ' A checked subsidiary box gives -1, the value CInt(True) produces in Visual
                    ' Basic, rather than the 1 the other flags use.
                    Select Case che_SubsidiaryAvail.Checked
                        Case True
                            subsidiaryValue = -1
                        Case False
                            subsidiaryValue = 0
                    End Select
                    ' Only the exact text "Limited" gives 0, and every other company type gives 1.
                    Select Case cmb_comptype.Text = "Limited"
                        Case True
                            companyTypeValue = 0
                        Case False
                            companyTypeValue = 1
                    End Select

                    ' The insert lists 22 columns. Statement1, Statement2 and Statement3 take the
                    ' balance-sheet, income-statement and cash-flow placeholders, in that order.
                    companyCommand.CommandText = "Insert into COMPANY (Name,CIN,AddLine1, AddLine2, City, District, State, Country,Pincode,CompanyType,PrefNomialValue,subsidiary,HoldingsYes,SubsidiaryYes,ResProcYes,ListedClass,NatureOfReport,Statement1,Statement2,Statement3,CompanyPAN,YearOfOpeningBalanceEntered) values(@COMNAME,@CIN,@ADD1, @ADD2, @CITY, @DISTRICT, @STATE, @COUNTRY,@PIN,@comtype,@prefnomialvalue,@subsidiaryavailable,@HoldinsYes,@SubsidiaryYes,@ResProcYes,@listclass,@NatureOfReport1,@TypeOfBalanceSheet,@TypeOfIncomeStatement,@TypeOfCash,@CompanyPan,@YearOfOpeningBalanceEntered)"
                    companyCommand.CommandTimeout = 0
                    companyCommand.CommandType = CommandType.Text
                    ' The text boxes are trimmed before they are added, so leading and trailing
                    ' blanks never reach the company row.
                    Dim nameParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@COMNAME", Trim(txt_Name.Text))
                    Dim cinParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@CIN", Trim(txt_CIN.Text))
                    Dim addLine1Param As OleDbParameter = companyCommand.Parameters.AddWithValue("@ADD1", Trim(txt_AddLine1.Text))
                    Dim addLine2Param As OleDbParameter = companyCommand.Parameters.AddWithValue("@ADD2", Trim(txt_AddLine2.Text))
                    Dim cityParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@CITY", Trim(txt_City.Text))
                    Dim districtParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@DISTRICT", Trim(txt_District.Text))
                    ' State and country are added here as the visible combo text. Their numeric
                    ' codes are added again further down from ItemData.
                    Dim stateParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@STATE", Trim(cmb_state.Text))
                    Dim countryParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@COUNTRY", Trim(cmb_country.Text))
                    Dim pinParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@PIN", Trim(txt_PinCode.Text))
                    Dim companyTypeParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@comtype", companyTypeValue)
                    ' Val reads the leading number and ignores the rest: "100.50" gives 100.5,
                    ' "12abc" gives 12 and an empty box gives 0.
                    Dim prefNominalParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@prefnomialvalue", Val(Trim(txt_PrefNominal.Text)))
                    Dim subsidiaryParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@subsidiaryavailable", subsidiaryValue)
                    ' The state code comes from cmb_state.ItemData at the selected index only when
                    ' the country text is exactly "India". Every other country sends 0.
                    If cmb_country.Text = "India" Then
                        Dim stateIdParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@State", cmb_state.ItemData(cmb_state.SelectedIndex))
                    Else
                        Dim stateIdParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@State", 0)
                    End If
                    ' If reading the country code from ItemData throws for any reason, an empty
                    ' string is added under the same name instead, and the insert still runs.
                    Try
                        Dim countryIdParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@Country", cmb_country.ItemData(cmb_country.SelectedIndex))
                    Catch ex As Exception
                        Dim countryIdParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@Country", "")
                    End Try
                    Dim listedParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@listclass", listedValue)
                    Dim holdingParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@HoldinsYes", holdingValue)
                    Dim resProcParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@ResProcYes", resProcValue)
                    Dim scParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@SubsidiaryYes", scValue)
                    Dim natureParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@NatureOfReport1", Trim(cmb_NatureOfReport.Text))
                    Dim incomeStatementParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@TypeOfIncomeStatement", Trim(cmb_TypeOfIncomeStatement.Text))
                    Dim balanceSheetParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@TypeOfBalanceSheet", Trim(cmb_TypeOfBalanceSheet.Text))
                    Dim cashFlowParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@TypeOfCash", Trim(cmb_TypeOfCashFlow.Text))
                    Dim panParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@CompanyPan", Trim(txt_CompanyPAN.Text))
                    ' The year-of-opening flag is stored as the text "True" or "False" chosen by
                    ' IIf, not as a Boolean.
                    Dim openingYearParam As OleDbParameter = companyCommand.Parameters.AddWithValue("@YearOfOpeningBalanceEntered", IIf(Chk_YrOfOp.Checked, "True", "False"))
                    ' The connection switches here from Data.mdb to the company database. The
                    ' insert and the USER_DET step both run there.
                    _remoteServer.InitialiseConn(App.AppSettings.Connection, CStr(companyConnString), Application.StartupPath, 0)
                    Dim companyRows As Object = _remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, companyCommand.CommandText, App.AppSettings.ConnectionStatus, App.SessionState.GetParameterValues(companyCommand))
                    ' A success sets result to True. A failure shows ConnectionStatus and leaves
                    ' result as it was, so an earlier or later success can still decide the return
                    ' value.
                    If companyRows = 1 And Trim(App.AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim companyAnswer As System.Windows.Forms.DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                    End If

                    ' When the first table of _dataSet has at least one row, USER_DET is updated;
                    ' otherwise a user row is inserted. The update has no WHERE clause, so it
                    ' rewrites every USER_DET row in the company database.
                    If _dataSet.Tables(0).Rows.Count > 0 Then
                        userCommand.CommandText = "Update USER_DET SET Login=@Login,Passwrd=@USERPWD,Name=@name"
                        ' Login, password and name are trimmed and added in the placeholder order
                        ' @Login, @USERPWD, @name. The insert branch below keeps the same order.
                        Dim loginParam As OleDbParameter = userCommand.Parameters.AddWithValue("@Login", Trim(txt_Login.Text))
                        Dim userPasswordParam As OleDbParameter = userCommand.Parameters.AddWithValue("@USERPWD", Trim(txt_Password.Text))
                        Dim userNameParam As OleDbParameter = userCommand.Parameters.AddWithValue("@name", Trim(txt_Name.Text))
                        _remoteServer.InitialiseConn(App.AppSettings.Connection, CStr(companyConnString), Application.StartupPath, 0)
                        Dim userRows As Object = _remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, userCommand.CommandText, App.AppSettings.ConnectionStatus, App.SessionState.GetParameterValues(userCommand))
                        If userRows = 1 And Trim(App.AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim userAnswer As System.Windows.Forms.DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                        End If
                    Else
                        ' The insert fills UserName, Passwrd and Name from the same three trimmed
                        ' values that the update branch uses.
                        userCommand.CommandText = "Insert into USER_DET (UserName,Passwrd,Name) values(@Login,@USERPWD,@name)"
                        Dim loginParam As OleDbParameter = userCommand.Parameters.AddWithValue("@Login", Trim(txt_Login.Text))
                        Dim userPasswordParam As OleDbParameter = userCommand.Parameters.AddWithValue("@USERPWD", Trim(txt_Password.Text))
                        Dim userNameParam As OleDbParameter = userCommand.Parameters.AddWithValue("@name", Trim(txt_Name.Text))
                        _remoteServer.InitialiseConn(App.AppSettings.Connection, CStr(companyConnString), Application.StartupPath, 0)
                        Dim userRows As Object = _remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, userCommand.CommandText, App.AppSettings.ConnectionStatus, App.SessionState.GetParameterValues(userCommand))
                        If userRows = 1 And Trim(App.AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim userAnswer As System.Windows.Forms.DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                        End If
                    End If

                    ' localUserConnString is the Data.mdb string, so this last step repeats the
                    ' login update in the local database after the company database has been
                    ' written.
                    Dim localUserConnString As String = localConnString
                    Dim localUserCommand As OleDbCommand = New OleDbCommand()
                    localUserCommand.CommandText = "Update USER_DET SET Login=@Login,Passwrd=@USERPWD,Name=@name"
                    Dim localLoginParam As OleDbParameter = localUserCommand.Parameters.AddWithValue("@Login", Trim(txt_Login.Text))
                    Dim localPasswordParam As OleDbParameter = localUserCommand.Parameters.AddWithValue("@USERPWD", Trim(txt_Password.Text))
                    Dim localNameParam As OleDbParameter = localUserCommand.Parameters.AddWithValue("@name", Trim(txt_Name.Text))
                    ' InitialiseConn switches back to Data.mdb before this execute. Without it,
                    ' the update would go to the company database opened for the previous step.
                    _remoteServer.InitialiseConn(App.AppSettings.Connection, localUserConnString, Application.StartupPath, 0)
                    Dim localUserRows As Object = _remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, localUserCommand.CommandText, App.AppSettings.ConnectionStatus, App.SessionState.GetParameterValues(localUserCommand))
                    ' As with the earlier steps, a failure here shows a message but does not clear
                    ' a True already set by the company insert or the user step.
                    If localUserRows = 1 And Trim(App.AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim localUserAnswer As System.Windows.Forms.DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                    End If
                Catch ex As Exception
                    ' Any exception in the inner steps forces result to False, even if an earlier
                    ' step succeeded, and shows the message as a critical box.
                    result = False
                    Dim innerAnswer As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
                ' This is the only assignment to saved after its declaration, so a path that skips
                ' it returns False.
                saved = result

            Catch ex As Exception
                ' The outer Catch covers the local connection setup, the display-name step and the
                ' path building before the inner Try. saved is still False here, so the method
                ' returns False after the message.
                Dim errorAnswer As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
        Return saved
    End Function

End Class
