Imports System.Data.OleDb

Partial Public Class Frm_CompanyMas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Follows the same order as SaveCompany3, but works against Cla_CompanyDetails.Companydbpath
    ''' and takes its SQL text, path pieces and numeric settings from
    ''' AppHelpers.ManifestDataHolder.GetString2 and AppHelpers.EnumLookup.GetInt. It runs the first
    ''' command on the COMPANY file, then the master command and a login command on the year file
    ''' reached through _companyKey. Last, it repeats the login command on the year file inside
    ''' Companydbpath. It returns False when the check fails or an exception leaves the outer Try.
    ''' </summary>
    Private Function SaveCompany2() As Boolean
        ' The checked name is _companyKey, a fetched separator, CompanyName2 and a fetched suffix.
        ' The same suffix ends the year file name built below, so the check and that path should
        ' change together.
        If _remoteServer.CheckIfExists(Cla_CompanyDetails.Companydbpath, _companyKey & AppHelpers.ManifestDataHolder.GetString2(98329) & CStr(AppHelpers.AppSettings.CompanyName2) & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppSettings.ConnectionStatus) Then

            Dim filePath As String = ""
            Try
                Dim holdingFlag, parentFlag, associateFlag, listedFlag As Integer

                Dim companyCommand As OleDbCommand = New OleDbCommand()

                ' The shared form field names COMPANY here. It is overwritten with the year file
                ' name after the first command, and the final step relies on that.
                _accessDatabasePath = "COMPANY"

                Dim connectionCreated As Boolean = ConClass.CreateAccessConnection(Cla_CompanyDetails.Companydbpath & AppHelpers.ManifestDataHolder.GetString2(101818), "<DB_USER>", "<DB_PASSWORD>", _accessDatabasePath)
                ' filePath is the company folder, a fetched separator and COMPANY.
                ' GetString2(57823) is then put in front of it to form the connection string, the
                ' same prefix used for every connection in this method.
                filePath = Cla_CompanyDetails.Companydbpath & AppHelpers.ManifestDataHolder.GetString2(101818) & _accessDatabasePath
                Dim subsidiaryFlag, companyTypeFlag As Integer
                Dim connectionString As String = AppHelpers.ManifestDataHolder.GetString2(57823) & filePath

                ' The SQL text comes from the string store. Its two parameters are the trimmed
                ' display name and CompanyName2, bound in that order.
                companyCommand.CommandText = AppHelpers.ManifestDataHolder.GetString2(113755)
                companyCommand.CommandTimeout = AppHelpers.EnumLookup.GetInt(96992)
                companyCommand.CommandType = CommandType.Text
                ' Parameter names such as NAME and DOB carry no @ prefix. With OleDb, only the
                ' order in which parameters are added decides which placeholder each one fills.
                Dim displayNameParam As OleDbParameter = companyCommand.Parameters.AddWithValue("NAME", Trim(txt_displayname.Text))
                Dim dobParam As OleDbParameter = companyCommand.Parameters.AddWithValue("DOB", AppHelpers.AppSettings.CompanyName2)

                ' The fourth argument is looked up, where SaveCompany3 passes 1. Each
                ' InitialiseConn call and each result comparison in this method reads its number
                ' through its own lookup key.
                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, connectionString, Cla_CompanyDetails.Companydbpath, AppHelpers.EnumLookup.GetInt(97000))

                ' Success means ExecuteNonQueryNew returns the looked-up value and
                ' ConnectionStatus is blank after trimming. Otherwise the status is shown and the
                ' method continues.
                If Not (_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, companyCommand.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(companyCommand)) = AppHelpers.EnumLookup.GetInt(97004) And Trim(AppHelpers.AppSettings.ConnectionStatus) = "") Then
                    Dim errorResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                End If

                ' From here on, _accessDatabasePath names the year file, made of a fetched prefix,
                ' CompanyName2 and the same suffix used in the existence check.
                _accessDatabasePath = AppHelpers.ManifestDataHolder.GetString2(90135) & CStr(AppHelpers.AppSettings.CompanyName2) & AppHelpers.ManifestDataHolder.GetString2(45517)
                ' The master command and the first login command reach the year file through
                ' _companyKey and a fetched separator, not through Companydbpath.
                Dim yearFilePath As String = _companyKey & AppHelpers.ManifestDataHolder.GetString2(3019) & _accessDatabasePath
                ' Declared as Object and converted with CStr at each use.
                Dim yearConnectionString As Object = AppHelpers.ManifestDataHolder.GetString2(57823) & yearFilePath
                Dim masterCommand As OleDbCommand = New OleDbCommand()
                Dim loginCommand As OleDbCommand = New OleDbCommand()
                Try
                    ' holdingFlag, associateFlag and parentFlag are each 1 when their radio button
                    ' is checked and 0 otherwise. rbtn_SCyes feeds associateFlag and rbtn_RPyes
                    ' feeds parentFlag.
                    If rbn_holdingyes.Checked Then
                        holdingFlag = 1
                    Else
                        holdingFlag = 0
                    End If
                    If rbtn_SCyes.Checked Then
                        associateFlag = 1
                    Else
                        associateFlag = 0
                    End If
                    If rbtn_RPyes.Checked Then
                        parentFlag = 1
                    Else
                        parentFlag = 0
                    End If
                    ' The listed flag is 0 only for the exact text No and 1 for anything else,
                    ' blank included. This is the reverse default of SaveCompany3.
                    If cmb_listedcom.Text = "No" Then
                        listedFlag = 0
                    Else
                        listedFlag = 1
                    End If
                    If che_SubsidiaryAvail.Checked Then
                        subsidiaryFlag = 1
                    Else
                        subsidiaryFlag = 0
                    End If
                    ' Only the exact text General gives 0; any other type, blank included, gives
                    ' 1.
                    If cmb_comptype.Text = "General" Then
                        companyTypeFlag = 0
                    Else
                        companyTypeFlag = 1
                    End If

                    ' The master SQL also comes from the string store. The 24 parameters below are
                    ' added in the order its placeholders expect, and the state and country steps
                    ' each add exactly one in every branch.
                    masterCommand.CommandText = AppHelpers.ManifestDataHolder.GetString2(113909)
                    masterCommand.CommandTimeout = AppHelpers.EnumLookup.GetInt(97076)
                    masterCommand.CommandType = CommandType.Text
                    ' Values are read from each control's Text property, unlike the WebTextboxText
                    ' and WebComboText used in SaveCompany3.
                    Dim nameParam As OleDbParameter = masterCommand.Parameters.AddWithValue("NAME", Trim(txt_Name.Text))
                    Dim cinParam As OleDbParameter = masterCommand.Parameters.AddWithValue("CIN", Trim(txt_CIN.Text))
                    Dim addressLine1Param As OleDbParameter = masterCommand.Parameters.AddWithValue("ADDRESSLINE1", Trim(txt_AddLine1.Text))
                    Dim addressLine2Param As OleDbParameter = masterCommand.Parameters.AddWithValue("ADDRESSLINE2", Trim(txt_AddLine2.Text))
                    Dim cityParam As OleDbParameter = masterCommand.Parameters.AddWithValue("CITY", Trim(txt_City.Text))
                    Dim districtParam As OleDbParameter = masterCommand.Parameters.AddWithValue("DISTRICT", Trim(txt_District.Text))
                    Dim stateParam As OleDbParameter = masterCommand.Parameters.AddWithValue("STATE", Trim(cmb_state.Text))
                    Dim countryParam As OleDbParameter = masterCommand.Parameters.AddWithValue("COUNTRY", Trim(cmb_country.Text))
                    Dim pinCodeParam As OleDbParameter = masterCommand.Parameters.AddWithValue("PINCODE", Trim(txt_PinCode.Text))
                    Dim companyTypeParam As OleDbParameter = masterCommand.Parameters.AddWithValue("COMPANYTYPE", companyTypeFlag)
                    ' Val turns blank or non-numeric text into 0, while "12.5abc" gives 12.5.
                    Dim nominalValueParam As OleDbParameter = masterCommand.Parameters.AddWithValue("NOMINALVALUE", Val(Trim(txt_PrefNominal.Text)))
                    Dim subsidiaryAvailableParam As OleDbParameter = masterCommand.Parameters.AddWithValue("SUBSIDARYAVAL", subsidiaryFlag)
                    ' The state's ItemData is stored only for India, and other countries store 0.
                    ' An exception from this call is caught by the empty catch at the end of the
                    ' inner Try.
                    If cmb_country.Text = "India" Then
                        Dim stateIdParam As OleDbParameter = masterCommand.Parameters.AddWithValue("I_CONSIDERED_AS_STATE", cmb_state.ItemData(cmb_state.SelectedIndex))
                    Else
                        Dim noStateIdParam As OleDbParameter = masterCommand.Parameters.AddWithValue("I_CONSIDERED_AS_STATE", 0)
                    End If
                    ' Declared here and assigned only in the final step.
                    Dim loginConnectionString As String
                    Dim userCommand As OleDbCommand
                    ' On any exception the country parameter is added as an empty string, so the
                    ' count and order of parameters stay intact.
                    Try
                        Dim countryIdParam As OleDbParameter = masterCommand.Parameters.AddWithValue("I_CONSIDERED_AS_CONTRY", cmb_country.ItemData(cmb_country.SelectedIndex))
                    Catch countryEx As Exception
                        Dim emptyCountryIdParam As OleDbParameter = masterCommand.Parameters.AddWithValue("I_CONSIDERED_AS_CONTRY", "")
                    End Try

                    ' ISSUBSIDIARY receives listedFlag from the listed-company combo, not the
                    ' subsidiary checkbox, which feeds SUBSIDARYAVAL above.
                    Dim listedParam As OleDbParameter = masterCommand.Parameters.AddWithValue("ISSUBSIDIARY", listedFlag)
                    Dim holdingParam As OleDbParameter = masterCommand.Parameters.AddWithValue("ISHOLDING", holdingFlag)
                    Dim parentParam As OleDbParameter = masterCommand.Parameters.AddWithValue("ISPARENT", parentFlag)
                    Dim associateParam As OleDbParameter = masterCommand.Parameters.AddWithValue("ISASSOCIATE", associateFlag)
                    Dim natureOfReportParam As OleDbParameter = masterCommand.Parameters.AddWithValue("NATUREOFREPORT", Trim(cmb_NatureOfReport.Text))
                    Dim incomeTypeParam As OleDbParameter = masterCommand.Parameters.AddWithValue("TYPEOFINCOME", Trim(cmb_TypeOfIncomeStatement.Text))
                    Dim balanceTypeParam As OleDbParameter = masterCommand.Parameters.AddWithValue("TYPEOFBALANCE", Trim(cmb_TypeOfBalanceSheet.Text))
                    Dim cashFlowTypeParam As OleDbParameter = masterCommand.Parameters.AddWithValue("TYPEOFCASHFLOW", Trim(cmb_TypeOfCashFlow.Text))
                    Dim panParam As OleDbParameter = masterCommand.Parameters.AddWithValue("COMPANY_PAN", Trim(txt_CompanyPAN.Text))
                    ' Stored as the text 1=YES or 0=NO.
                    Dim yearOfOperationParam As OleDbParameter = masterCommand.Parameters.AddWithValue("ISYEARFOROPERATION", IIf(Chk_YrOfOp.Checked, "1=YES", "0=NO"))

                    ' Switches the shared connection to the _companyKey year file before the
                    ' master command. Each later step switches it again.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(yearConnectionString), Cla_CompanyDetails.Companydbpath, AppHelpers.EnumLookup.GetInt(97092))

                    If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, masterCommand.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(masterCommand)) = AppHelpers.EnumLookup.GetInt(97096) And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim masterResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If

                    ' Both the table index and the threshold are looked up. When the row count
                    ' exceeds the threshold, the fetched login command runs; otherwise the
                    ' registration text runs.
                    If _dataSet.Tables(AppHelpers.EnumLookup.GetInt(97116)).Rows.Count > AppHelpers.EnumLookup.GetInt(97120) Then
                        loginCommand.CommandText = AppHelpers.ManifestDataHolder.GetString2(115125)
                        Dim loginNameParam As OleDbParameter = loginCommand.Parameters.AddWithValue("LOGINNAME", Trim(txt_Login.Text))
                        Dim passwordParam As OleDbParameter = loginCommand.Parameters.AddWithValue("PASSWORD", Trim(txt_Password.Text))
                        Dim userNameParam As OleDbParameter = loginCommand.Parameters.AddWithValue("NAMEOFUSER", Trim(txt_Name.Text))

                        ' Same year file as the master command.
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(yearConnectionString), Cla_CompanyDetails.Companydbpath, AppHelpers.EnumLookup.GetInt(97124))

                        If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, loginCommand.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(loginCommand)) = AppHelpers.EnumLookup.GetInt(97128) And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim loginResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    Else
                        ' The command text is this literal, and CommandType stays at the
                        ' OleDbCommand default of Text.
                        loginCommand.CommandText = "USERREGISTRATIONWITHCOMPANY"
                        Dim registerLoginNameParam As OleDbParameter = loginCommand.Parameters.AddWithValue("LOGINNAME", Trim(txt_Login.Text))
                        Dim registerPasswordParam As OleDbParameter = loginCommand.Parameters.AddWithValue("PASSWORD", Trim(txt_Password.Text))
                        Dim registerUserNameParam As OleDbParameter = loginCommand.Parameters.AddWithValue("NAMEOFUSER", Trim(txt_Name.Text))

                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(yearConnectionString), Cla_CompanyDetails.Companydbpath, AppHelpers.EnumLookup.GetInt(97148))

                        If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, loginCommand.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(loginCommand)) = AppHelpers.EnumLookup.GetInt(97152) And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim registerResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    End If

                    ' _accessDatabasePath still names the year file, so this step targets that
                    ' file inside Companydbpath rather than COMPANY or the _companyKey path.
                    filePath = Cla_CompanyDetails.Companydbpath & AppHelpers.ManifestDataHolder.GetString2(101818) & _accessDatabasePath
                    loginConnectionString = AppHelpers.ManifestDataHolder.GetString2(57823) & filePath
                    ' A new command, so the login parameters are not added a second time to
                    ' loginCommand.
                    userCommand = New OleDbCommand()
                    ' Runs the same fetched text as the row-present branch, with the same three
                    ' values in the same order.
                    userCommand.CommandText = AppHelpers.ManifestDataHolder.GetString2(115125)
                    Dim userLoginNameParam As OleDbParameter = userCommand.Parameters.AddWithValue("LOGINNAME", Trim(txt_Login.Text))
                    Dim userPasswordParam As OleDbParameter = userCommand.Parameters.AddWithValue("PASSWORD", Trim(txt_Password.Text))
                    Dim userNameOfUserParam As OleDbParameter = userCommand.Parameters.AddWithValue("NAMEOFUSER", Trim(txt_Name.Text))

                    ' The last switch of the shared connection in this method.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, loginConnectionString, Cla_CompanyDetails.Companydbpath, AppHelpers.EnumLookup.GetInt(97172))

                    If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, userCommand.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(userCommand)) = AppHelpers.EnumLookup.GetInt(97176) And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim userResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If
                Catch innerEx As Exception
                End Try

                ' The inner catch is empty, so an exception in any step after the first command is
                ' swallowed with no message, and result stays as it was when the exception struck.
                ' Assigning the function name sets the return value; if the outer catch runs
                ' instead, no assignment happens and the function returns False.
                SaveCompany2 = result
            Catch ex As Exception
                ' Only exceptions from setup or the first command reach here. The message is shown
                ' and the function ends with False.
                Dim message As MsgBoxResult = MsgBox(ex.Message, CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle))
            End Try

        End If
    End Function

    ''' <summary>
    ''' Runs the same steps as SaveCompany2, except that the existence check and the year file path
    ''' use _tempCompanyKey instead of _companyKey. It writes the same COMPANY file and the same
    ''' year file name inside Companydbpath, and its EnumLookup keys differ from SaveCompany2's, so
    ''' both methods need matching changes.
    ''' </summary>
    Private Function SaveCompanyTemp() As Boolean
        ' The checked name is _tempCompanyKey, separator, CompanyName2 and suffix. A False result
        ' skips everything and returns False.
        If _remoteServer.CheckIfExists(Cla_CompanyDetails.Companydbpath, _tempCompanyKey & AppHelpers.ManifestDataHolder.GetString2(98329) & CStr(AppHelpers.AppSettings.CompanyName2) & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppSettings.ConnectionStatus) Then

            Dim filePath As String = ""
            Try
                Dim holdingFlag, parentFlag, associateFlag, listedFlag As Integer

                Dim companyCommand As OleDbCommand = New OleDbCommand()

                ' The shared field names COMPANY until the first command has run.
                _accessDatabasePath = "COMPANY"

                Dim connectionCreated As Boolean = ConClass.CreateAccessConnection(Cla_CompanyDetails.Companydbpath & AppHelpers.ManifestDataHolder.GetString2(101818), "<DB_USER>", "<DB_PASSWORD>", _accessDatabasePath)
                filePath = Cla_CompanyDetails.Companydbpath & AppHelpers.ManifestDataHolder.GetString2(101818) & _accessDatabasePath
                Dim subsidiaryFlag, companyTypeFlag As Integer
                Dim connectionString As String = AppHelpers.ManifestDataHolder.GetString2(57823) & filePath

                ' Fetched SQL text, bound to the trimmed display name and then CompanyName2.
                companyCommand.CommandText = AppHelpers.ManifestDataHolder.GetString2(113755)
                companyCommand.CommandTimeout = AppHelpers.EnumLookup.GetInt(97200)
                companyCommand.CommandType = CommandType.Text
                Dim displayNameParam As OleDbParameter = companyCommand.Parameters.AddWithValue("NAME", Trim(txt_displayname.Text))
                Dim dobParam As OleDbParameter = companyCommand.Parameters.AddWithValue("DOB", AppHelpers.AppSettings.CompanyName2)

                ' The connection points at the COMPANY file for the first command.
                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, connectionString, Cla_CompanyDetails.Companydbpath, AppHelpers.EnumLookup.GetInt(97208))

                ' A failure here only shows the status, and the master and login steps still run.
                If Not (_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, companyCommand.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(companyCommand)) = AppHelpers.EnumLookup.GetInt(97212) And Trim(AppHelpers.AppSettings.ConnectionStatus) = "") Then
                    Dim errorResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                End If

                ' The year file name is built from a fetched prefix, CompanyName2 and the shared
                ' suffix.
                _accessDatabasePath = AppHelpers.ManifestDataHolder.GetString2(90135) & CStr(AppHelpers.AppSettings.CompanyName2) & AppHelpers.ManifestDataHolder.GetString2(45517)
                ' This year file is reached through _tempCompanyKey.
                Dim yearFilePath As String = _tempCompanyKey & AppHelpers.ManifestDataHolder.GetString2(3019) & _accessDatabasePath
                Dim yearConnectionString As Object = AppHelpers.ManifestDataHolder.GetString2(57823) & yearFilePath
                Dim masterCommand As OleDbCommand = New OleDbCommand()
                Dim loginCommand As OleDbCommand = New OleDbCommand()
                Try
                    ' holdingFlag, associateFlag and parentFlag are each 1 when checked and 0
                    ' otherwise, as in SaveCompany2.
                    If rbn_holdingyes.Checked Then
                        holdingFlag = 1
                    Else
                        holdingFlag = 0
                    End If
                    If rbtn_SCyes.Checked Then
                        associateFlag = 1
                    Else
                        associateFlag = 0
                    End If
                    If rbtn_RPyes.Checked Then
                        parentFlag = 1
                    Else
                        parentFlag = 0
                    End If
                    ' Listed is 0 only for the exact text No.
                    If cmb_listedcom.Text = "No" Then
                        listedFlag = 0
                    Else
                        listedFlag = 1
                    End If
                    If che_SubsidiaryAvail.Checked Then
                        subsidiaryFlag = 1
                    Else
                        subsidiaryFlag = 0
                    End If
                    ' Only General gives 0.
                    If cmb_comptype.Text = "General" Then
                        companyTypeFlag = 0
                    Else
                        companyTypeFlag = 1
                    End If

                    ' Same fetched master SQL and the same 24-parameter order as SaveCompany2.
                    ' Keep the two methods in step.
                    masterCommand.CommandText = AppHelpers.ManifestDataHolder.GetString2(113909)
                    masterCommand.CommandTimeout = AppHelpers.EnumLookup.GetInt(97284)
                    masterCommand.CommandType = CommandType.Text
                    Dim nameParam As OleDbParameter = masterCommand.Parameters.AddWithValue("NAME", Trim(txt_Name.Text))
                    Dim cinParam As OleDbParameter = masterCommand.Parameters.AddWithValue("CIN", Trim(txt_CIN.Text))
                    Dim addressLine1Param As OleDbParameter = masterCommand.Parameters.AddWithValue("ADDRESSLINE1", Trim(txt_AddLine1.Text))
                    Dim addressLine2Param As OleDbParameter = masterCommand.Parameters.AddWithValue("ADDRESSLINE2", Trim(txt_AddLine2.Text))
                    Dim cityParam As OleDbParameter = masterCommand.Parameters.AddWithValue("CITY", Trim(txt_City.Text))
                    Dim districtParam As OleDbParameter = masterCommand.Parameters.AddWithValue("DISTRICT", Trim(txt_District.Text))
                    Dim stateParam As OleDbParameter = masterCommand.Parameters.AddWithValue("STATE", Trim(cmb_state.Text))
                    Dim countryParam As OleDbParameter = masterCommand.Parameters.AddWithValue("COUNTRY", Trim(cmb_country.Text))
                    Dim pinCodeParam As OleDbParameter = masterCommand.Parameters.AddWithValue("PINCODE", Trim(txt_PinCode.Text))
                    Dim companyTypeParam As OleDbParameter = masterCommand.Parameters.AddWithValue("COMPANYTYPE", companyTypeFlag)
                    Dim nominalValueParam As OleDbParameter = masterCommand.Parameters.AddWithValue("NOMINALVALUE", Val(Trim(txt_PrefNominal.Text)))
                    Dim subsidiaryAvailableParam As OleDbParameter = masterCommand.Parameters.AddWithValue("SUBSIDARYAVAL", subsidiaryFlag)
                    ' The state's ItemData is stored only for India, and other countries store 0.
                    ' An exception is swallowed by the empty inner catch.
                    If cmb_country.Text = "India" Then
                        Dim stateIdParam As OleDbParameter = masterCommand.Parameters.AddWithValue("I_CONSIDERED_AS_STATE", cmb_state.ItemData(cmb_state.SelectedIndex))
                    Else
                        Dim noStateIdParam As OleDbParameter = masterCommand.Parameters.AddWithValue("I_CONSIDERED_AS_STATE", 0)
                    End If
                    Dim loginConnectionString As String
                    Dim userCommand As OleDbCommand
                    ' A failure still adds an empty-string parameter, keeping the positions
                    ' aligned.
                    Try
                        Dim countryIdParam As OleDbParameter = masterCommand.Parameters.AddWithValue("I_CONSIDERED_AS_CONTRY", cmb_country.ItemData(cmb_country.SelectedIndex))
                    Catch countryEx As Exception
                        Dim emptyCountryIdParam As OleDbParameter = masterCommand.Parameters.AddWithValue("I_CONSIDERED_AS_CONTRY", "")
                    End Try

                    ' The listed-company flag goes into ISSUBSIDIARY.
                    Dim listedParam As OleDbParameter = masterCommand.Parameters.AddWithValue("ISSUBSIDIARY", listedFlag)
                    Dim holdingParam As OleDbParameter = masterCommand.Parameters.AddWithValue("ISHOLDING", holdingFlag)
                    Dim parentParam As OleDbParameter = masterCommand.Parameters.AddWithValue("ISPARENT", parentFlag)
                    Dim associateParam As OleDbParameter = masterCommand.Parameters.AddWithValue("ISASSOCIATE", associateFlag)
                    Dim natureOfReportParam As OleDbParameter = masterCommand.Parameters.AddWithValue("NATUREOFREPORT", Trim(cmb_NatureOfReport.Text))
                    Dim incomeTypeParam As OleDbParameter = masterCommand.Parameters.AddWithValue("TYPEOFINCOME", Trim(cmb_TypeOfIncomeStatement.Text))
                    Dim balanceTypeParam As OleDbParameter = masterCommand.Parameters.AddWithValue("TYPEOFBALANCE", Trim(cmb_TypeOfBalanceSheet.Text))
                    Dim cashFlowTypeParam As OleDbParameter = masterCommand.Parameters.AddWithValue("TYPEOFCASHFLOW", Trim(cmb_TypeOfCashFlow.Text))
                    Dim panParam As OleDbParameter = masterCommand.Parameters.AddWithValue("COMPANY_PAN", Trim(txt_CompanyPAN.Text))
                    ' The text 1=YES or 0=NO.
                    Dim yearOfOperationParam As OleDbParameter = masterCommand.Parameters.AddWithValue("ISYEARFOROPERATION", IIf(Chk_YrOfOp.Checked, "1=YES", "0=NO"))

                    ' Switches the shared connection to the _tempCompanyKey year file.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(yearConnectionString), Cla_CompanyDetails.Companydbpath, AppHelpers.EnumLookup.GetInt(97300))

                    If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, masterCommand.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(masterCommand)) = AppHelpers.EnumLookup.GetInt(97304) And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim masterResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If

                    ' The looked-up table and threshold decide whether the login text or the
                    ' registration text runs.
                    If _dataSet.Tables(AppHelpers.EnumLookup.GetInt(97324)).Rows.Count > AppHelpers.EnumLookup.GetInt(97328) Then
                        loginCommand.CommandText = AppHelpers.ManifestDataHolder.GetString2(115125)
                        Dim loginNameParam As OleDbParameter = loginCommand.Parameters.AddWithValue("LOGINNAME", Trim(txt_Login.Text))
                        Dim passwordParam As OleDbParameter = loginCommand.Parameters.AddWithValue("PASSWORD", Trim(txt_Password.Text))
                        Dim userNameParam As OleDbParameter = loginCommand.Parameters.AddWithValue("NAMEOFUSER", Trim(txt_Name.Text))

                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(yearConnectionString), Cla_CompanyDetails.Companydbpath, AppHelpers.EnumLookup.GetInt(97332))

                        If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, loginCommand.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(loginCommand)) = AppHelpers.EnumLookup.GetInt(97336) And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim loginResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    Else
                        ' A literal command text, with CommandType left at its default.
                        loginCommand.CommandText = "USERREGISTRATIONWITHCOMPANY"
                        Dim registerLoginNameParam As OleDbParameter = loginCommand.Parameters.AddWithValue("LOGINNAME", Trim(txt_Login.Text))
                        Dim registerPasswordParam As OleDbParameter = loginCommand.Parameters.AddWithValue("PASSWORD", Trim(txt_Password.Text))
                        Dim registerUserNameParam As OleDbParameter = loginCommand.Parameters.AddWithValue("NAMEOFUSER", Trim(txt_Name.Text))

                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(yearConnectionString), Cla_CompanyDetails.Companydbpath, AppHelpers.EnumLookup.GetInt(97356))

                        If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, loginCommand.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(loginCommand)) = AppHelpers.EnumLookup.GetInt(97360) And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim registerResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    End If

                    ' Targets the year file name inside Companydbpath, because _accessDatabasePath
                    ' was reassigned before the master command.
                    filePath = Cla_CompanyDetails.Companydbpath & AppHelpers.ManifestDataHolder.GetString2(101818) & _accessDatabasePath
                    loginConnectionString = AppHelpers.ManifestDataHolder.GetString2(57823) & filePath
                    ' A fresh command, so the login parameters are added once.
                    userCommand = New OleDbCommand()
                    userCommand.CommandText = AppHelpers.ManifestDataHolder.GetString2(115125)
                    Dim userLoginNameParam As OleDbParameter = userCommand.Parameters.AddWithValue("LOGINNAME", Trim(txt_Login.Text))
                    Dim userPasswordParam As OleDbParameter = userCommand.Parameters.AddWithValue("PASSWORD", Trim(txt_Password.Text))
                    Dim userNameOfUserParam As OleDbParameter = userCommand.Parameters.AddWithValue("NAMEOFUSER", Trim(txt_Name.Text))

                    ' Switches the shared connection for the final login step.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, loginConnectionString, Cla_CompanyDetails.Companydbpath, AppHelpers.EnumLookup.GetInt(97380))

                    If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, userCommand.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(userCommand)) = AppHelpers.EnumLookup.GetInt(97384) And Trim(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim userResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If
                Catch innerEx As Exception
                End Try

                ' The inner catch is empty, so errors after the first command are silent and
                ' result keeps its value from the moment the exception occurred. Without this
                ' assignment the function returns False.
                SaveCompanyTemp = result
            Catch ex As Exception
                ' Shows errors from setup or the first command, and the function then returns
                ' False.
                Dim message As MsgBoxResult = MsgBox(ex.Message, CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle))
            End Try

        End If
    End Function

End Class
