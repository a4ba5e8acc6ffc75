Imports Web.Ziper
Imports Ionic.Zip
Imports System.Data.OleDb
Partial Public Class Frm_CompanyMas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves edits to an existing company into its own Access database, whose file name is built
    ''' from _companyId. Radio buttons, combo boxes and check boxes are first turned into integer
    ''' flags. Two parameterised commands then run through _remoteServer, the company record first
    ''' and the login second, and each one calls InitialiseConn before it executes. The method only
    ''' ever sets result to True, so it returns True when at least one of the two commands reports
    ''' affected rows.
    ''' </summary>
    Private Function UpdateCompany() As Boolean

        Dim lcb_varfind As String = ""
        Try
            Dim lda_cmd As New OleDbCommand()
            Dim lcb_listed As Integer, lcb_com As Integer, lcb_depository As Integer, ldc_Subsidary As Integer, lcb_listedexch As Integer

            ' Connection string for the master database, made of the ESS_Company prefix, the
            ' database folder and CompMasterDB.
            lcb_varfind = ESS_Company & _dbpath & CompMasterDB
            Dim lcd_Conn As New OleDbConnection(lcb_varfind)

            ' The company id becomes a Double so it can be joined into the database file name. For
            ' example, an id of 12 gives AST_CRP_RPS_DBPrefix & "12" & AST_CRP_RPS_DBExt.
            Dim lcb_MDN As Double = Me._companyId
            _accessDatabasePath = "Data Source="
            ' From here on _accessDatabasePath holds only the per-company file name. It is this
            ' value, not "Data Source=", that is passed on and used in the path below.
            _accessDatabasePath = AST_CRP_RPS_DBPrefix & lcb_MDN & AST_CRP_RPS_DBExt
            Dim lcb_UpdateConnString As Boolean = ConClass.CreateAccessConnection(_companyDbPath, SDS_Company, SDS_Company, _accessDatabasePath)

            ' Full path to the company database, which is the company folder, then the CompSQLPath
            ' segment, then the file name built above.
            Dim lcb_eins As String = _companyDbPath & CompSQLPath & _accessDatabasePath
            Dim lcb_SQLPath As String = ESS_Company & lcb_eins
            If lcb_SQLPath Is Nothing Then
                lcb_SQLPath = ""
            End If
            ' Kept as Object and turned back into a string with CStr at each InitialiseConn call.
            ' Both commands in this method use this same connection string.
            Dim lcd_conString As Object = lcb_SQLPath
            Dim lda_UpdateCmd As New OleDbCommand()
            Dim lda_cmd1 As New OleDbCommand()
            Dim lda_cmd2 As New OleDbCommand()

            Try
                ' Each radio pair becomes a 1/0 flag. Holding gives the company type, SC gives the
                ' value bound under the Revenue parameter, and RP gives depository.
                If rbn_holdingyes.Checked = True Then
                    lcb_com = Numbers.one
                Else
                    lcb_com = Numbers.Zero
                End If
                If rbtn_SCyes.Checked = True Then
                    lcb_listed = Numbers.one
                Else
                    lcb_listed = Numbers.Zero
                End If

                If rbtn_RPyes.Checked = True Then
                    lcb_depository = Numbers.one
                Else
                    lcb_depository = Numbers.Zero
                End If
                ' Listed exchange has three states here: NA_No gives 0, NAYes gives 1, and any
                ' other text, including an empty box, gives 2. SaveNewCompany maps the same box to
                ' 0/1 only.
                If cmb_listedcom.Text = NA_No Then
                    lcb_listedexch = Numbers.Zero
                ElseIf cmb_listedcom.Text = NAYes Then
                    lcb_listedexch = Numbers.one
                Else
                    lcb_listedexch = Numbers.Two
                End If

                If che_SubsidiaryAvail.Checked = True Then
                    ldc_Subsidary = Numbers.one

                Else
                    ldc_Subsidary = Numbers.Zero
                End If
                ' Level type is 1 for NA_Single, 2 for NA_Duel and 3 for anything else.
                ' SaveNewCompany never produces 3.
                Dim lcb_com_TypeOfLevel As Integer
                If cmb_comptype.Text = NA_Single Then
                    lcb_com_TypeOfLevel = Numbers.one
                ElseIf cmb_comptype.Text = NA_Duel Then
                    lcb_com_TypeOfLevel = Numbers.Two
                Else
                    lcb_com_TypeOfLevel = Numbers.Three
                End If
                ' Every AddWithValue call below adds its parameter in call order. When the command
                ' runs through OleDb with text SQL, parameters are matched by position and not by
                ' name. Moving, adding or removing one therefore shifts every value after it
                ' against the placeholders in SqlStr_Insert_Company.
                lda_UpdateCmd.CommandText = SqlStr_Insert_Company
                lda_UpdateCmd.CommandTimeout = Numbers.Hundred
                lda_UpdateCmd.CommandType = CommandType.Text
                ' The company id is bound first. This method includes it and SaveNewCompany's
                ' company command does not.
                Dim lcb_prn_MDN As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_MDN, lcb_MDN)
                Dim lcb_prn_CompanyName As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(ESS_CompanyName, txt_Name.Text.ToString())
                Dim lcb_prn_CIN As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(ESS_CIN, txt_CIN.Text.ToString())
                Dim lcb_prn_AddLine1 As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_AddLine1, txt_AddLine1.Text.ToString())
                Dim lcb_prn_AddLine2 As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_AddLine2, txt_AddLine2.Text.ToString())
                Dim lcb_prn_City As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_City, txt_City.Text.ToString())
                Dim lcb_prn_District As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_District, txt_District.Text.ToString())
                Dim lcb_prn_State As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_State, cmb_state.Text.ToString())
                Dim lcb_prn_Country As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_Country, cmb_country.Text.ToString())
                Dim lcb_prn_Pincode As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(ESS_Pincode, txt_PinCode.Text.ToString())
                Dim lcb_prn_TypeOfLevel As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_TypeOfLevel, lcb_com_TypeOfLevel)
                ' CInt raises an exception for an empty or non-numeric box, such as "" or "abc".
                ' The inner Catch then swallows it, so neither command runs and result keeps
                ' whatever value it already held. A value like "10.5" is rounded by CInt to 10
                ' rather than rejected.
                Dim lcb_prn_PrefNominal As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(ESS_PrefNominal, CInt(txt_PrefNominal.Text.ToString()))
                ' Val turns the integer flag into a Double, so 1 is sent as 1.0.
                Dim lcb_prn_Subsidary As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(ESS_SubsidaryAvail, Val(ldc_Subsidary))
                ' A state code is read from the selected item's data only when the country matches
                ' ControlCountryValue. For every other country the state type is sent as 0.
                If cmb_country.Text = ControlCountryValue Then
                    Dim lcb_prn_StateType As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_StateType, Val(cmb_state.ItemData(cmb_state.SelectedIndex)))
                Else
                    Dim lcb_prn_StateType As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_StateType, Numbers.Zero)
                End If
                ' Unlike the state, the country type is always read from the selected item,
                ' whatever country is chosen.
                Dim lcb_prn_CountryType As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_CountryType, Val(cmb_country.ItemData(cmb_country.SelectedIndex)))
                Dim lcb_prn_listedcom As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(ESS_Listed, Val(lcb_listedexch))
                Dim lcb_prn_companytype As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_CompanyType, lcb_com)
                Dim lcb_prn_depository As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_Depository, lcb_depository)
                Dim lcb_prn_Revenue As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_Revenue, lcb_listed)
                Dim lcb_prn_Nature_of_Report As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_NatureOfReport, cmb_NatureOfReport.Text.ToString())
                Dim lcb_prn_Type_of_IncomeStatement As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_TypeOfIncomeStatement, cmb_TypeOfIncomeStatement.Text.ToString())
                Dim lcb_prn_Type_of_balanceSheet As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_TypeOfBalanceSheet, cmb_TypeOfBalanceSheet.Text.ToString())
                Dim lcb_prn_Type_of_CashFlow As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_TypeOfCashFlow, cmb_TypeOfCashFlow.Text.ToString())
                Dim lcb_prn_Type_PAN As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_CompanyPAN, txt_CompanyPAN.Text.ToString())
                ' IIf evaluates both of its branches and then picks CML_PermRec_True or
                ' CML_PermRec_False from the Chk_YrOfOp check box.
                Dim lcb_PRN_CML As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(CML_PermRec_Booleanfld, IIf(Chk_YrOfOp.Checked, CML_PermRec_True, CML_PermRec_False))

                ' A fixed bitmap value is bound on every update. It does not depend on any control
                ' on the form.
                Dim lcb_PRN_RCS As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(CML_PermRec_Bitmapfld, CML_PermRec_BitmapVal)

                ' The shared AppSettings.Connection is re-initialised before each execution.
                ' ConnectionStatus is passed to the call and is the text shown in the message box
                ' when the statement affects no rows.
                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(lcd_conString), _dbpath, DBType_Access)

                ' Success here means more than zero affected rows. ConnectionStatus is not checked
                ' at this point, although SaveNewCompany does check it.
                If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, lda_UpdateCmd.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(lda_UpdateCmd)) > 0 Then
                    result = CBool(Numbers.one)
                Else
                    Dim lcb_Button As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                End If
                ' The login update runs whatever the outcome of the company command. It uses a
                ' fresh command object, so none of the company parameters carry over.
                lda_cmd1.CommandText = SqlStr_UpdateLogin

                Dim lcb_prn_Login As OleDbParameter = lda_cmd1.Parameters.AddWithValue(CML_prn_AddinID, txt_Login.Text.ToString())
                Dim lcb_prn_password As OleDbParameter = lda_cmd1.Parameters.AddWithValue(CML_prn_AddinSettings, txt_Password.Text.ToString())
                Dim Login_prn_Name As OleDbParameter = lda_cmd1.Parameters.AddWithValue(ESS_Name, txt_Name.Text.ToString())
                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(lcd_conString), _dbpath, DBType_Access)

                ' Either command can set result to True. For example, if the company update
                ' affects 0 rows and the login update affects 1, a message is shown and the method
                ' still returns True.
                If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, lda_cmd1.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(lda_cmd1)) > 0 Then

                    result = CBool(Numbers.one)
                Else
                    Dim lcb_Button As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                End If
            Catch ex As Exception

            End Try

            ' Reached also after an inner exception, since that Catch is empty. No line here sets
            ' result to False.
            Return result
        Catch ex As Exception
            ' After the message box the function reaches End Function without a Return, so it
            ' yields False.
            Dim lcb_MsgRes As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function
    ''' <summary>
    ''' Writes a newly entered company in three places. It first updates the display name in the
    ''' company folder's database. It then writes the details and login into the company's own
    ''' database, whose file is named from AppSettings.CompanyName2. Finally it writes the login
    ''' again into the folder database. Each write is checked with the same test: more than zero
    ''' rows affected and an empty ConnectionStatus. A failed write only shows that status text and
    ''' does not stop the steps after it.
    ''' </summary>
    Private Function SaveNewCompany() As Boolean

        Dim lcb_varfind As String = ""

        Try
            Dim lcb_listed As Integer, lcb_com As Integer, lcb_depository As Integer, ldc_subsidary As Integer, lcb_listedexch As Integer
            Dim lda_UpdateCmd As New OleDbCommand()

            ' _accessDatabasePath is passed to CreateAccessConnection and read again on the next
            ' line. The path therefore uses whatever it holds after that call.
            _accessDatabasePath = "Data Source="
            Dim lcb_UpdateConnString As Boolean = ConClass.CreateAccessConnection(_dbpath & CompDBFolder, SDS_Company, SDS_Company, _accessDatabasePath)
            lcb_varfind = _dbpath & CompDBFolder & _accessDatabasePath
            Dim lcb_varConn As String = ESS_Company & lcb_varfind
            lda_UpdateCmd.CommandText = SqlStr_UpdateDisplayName
            lda_UpdateCmd.CommandTimeout = Numbers.Hundred
            lda_UpdateCmd.CommandType = CommandType.Text
            Dim lcb_prn_DisplayName As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(ESS_CompanyName, txt_displayname.Text.ToString())
            ' The company key bound here is CompanyName2, the same value that names the company
            ' database file further down. That keeps the display-name row and the company file
            ' tied to one company.
            Dim lcb_prn_CompanyID As OleDbParameter = lda_UpdateCmd.Parameters.AddWithValue(AST_CRP_RPS_CompanyID, AppHelpers.AppSettings.CompanyName2)
            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, lcb_varConn, _dbpath, DBType_Access)
            ' And on Booleans evaluates both sides. The message appears unless both hold, so 1
            ' affected row with a non-empty ConnectionStatus still shows the status. Execution
            ' carries on either way.
            If Not CBool((_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, lda_UpdateCmd.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(lda_UpdateCmd)) > 0) And (AppHelpers.AppSettings.ConnectionStatus.ToString() = "")) Then
                Dim lcb_Button As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
            End If

            ' The folder-derived value is replaced by the company file name, for example
            ' AST_CRP_RPS_DBPrefix & CompanyName2 & AST_CRP_RPS_DBExt. Both the company connection
            ' and the path rebuilt near the end depend on this.
            _accessDatabasePath = AST_CRP_RPS_DBPrefix & AppHelpers.AppSettings.CompanyName2 & AST_CRP_RPS_DBExt

            Dim lcb_eins As String = _companyDbPath & CompSQLPath & _accessDatabasePath
            Dim lcd_conString As Object = If(ESS_Company & lcb_eins, "")
            Dim lda_cmd As New OleDbCommand()
            Dim lda_cmd2 As New OleDbCommand()
            Dim lcb_cngpath As String
                ' The flags are worked out as in UpdateCompany, with these differences: listed
                ' exchange is 0 for NA_No and 1 otherwise, level type is 1 for NA_Single and 2
                ' otherwise, and no id or bitmap parameter is bound.
                Try
                    If rbn_holdingyes.Checked = True Then
                        lcb_com = Numbers.one
                    Else
                        lcb_com = Numbers.Zero
                    End If
                    If rbtn_SCyes.Checked = True Then
                        lcb_listed = Numbers.one
                    Else
                        lcb_listed = Numbers.Zero
                    End If
                    If rbtn_RPyes.Checked = True Then
                        lcb_depository = Numbers.one
                    Else
                        lcb_depository = Numbers.Zero
                    End If

                    If cmb_listedcom.Text = NA_No Then
                        lcb_listedexch = Numbers.Zero
                    Else
                        lcb_listedexch = Numbers.one
                    End If
                    If che_SubsidiaryAvail.Checked = True Then
                        ldc_subsidary = Numbers.one

                    Else
                        ldc_subsidary = Numbers.Zero
                    End If
                    Dim lcb_com_TypeOfLevel As Integer
                    If cmb_comptype.Text = NA_Single Then
                        lcb_com_TypeOfLevel = Numbers.one
                    Else
                        lcb_com_TypeOfLevel = Numbers.Two
                    End If
                    lda_cmd.CommandText = SqlStr_Update_Company2
                    lda_cmd.CommandTimeout = Numbers.Hundred
                    lda_cmd.CommandType = CommandType.Text
                    Dim lcb_prn_CompanyName As OleDbParameter = lda_cmd.Parameters.AddWithValue(ESS_CompanyName, txt_Name.Text.ToString())
                    Dim lcb_prn_CIN As OleDbParameter = lda_cmd.Parameters.AddWithValue(ESS_CIN, txt_CIN.Text.ToString())
                    Dim lcb_prn_AddLine1 As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_AddLine1, txt_AddLine1.Text.ToString())
                    Dim lcb_prn_AddLine2 As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_AddLine2, txt_AddLine2.Text.ToString())
                    Dim lcb_prn_City As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_City, txt_City.Text.ToString())
                    Dim lcb_prn_District As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_District, txt_District.Text.ToString())
                    Dim lcb_prn_State As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_State, cmb_state.Text.ToString())
                    Dim lcb_prn_Country As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_Country, cmb_country.Text.ToString())
                    Dim lcb_prn_Pincode As OleDbParameter = lda_cmd.Parameters.AddWithValue(ESS_Pincode, txt_PinCode.Text.ToString())
                    Dim lcb_prn_TypeOfLevel As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_TypeOfLevel, lcb_com_TypeOfLevel)
                    ' As in UpdateCompany, a non-numeric preferred nominal value makes CInt raise
                    ' an exception. The inner Catch swallows it, and none of the later writes in
                    ' this block run.
                    Dim lcb_prn_PrefNominal As OleDbParameter = lda_cmd.Parameters.AddWithValue(ESS_PrefNominal, CInt(txt_PrefNominal.Text.ToString()))
                    Dim lcb_prn_Subsidary As OleDbParameter = lda_cmd.Parameters.AddWithValue(ESS_SubsidaryAvail, ldc_subsidary)
                    If cmb_country.Text = ControlCountryValue Then
                        ' ItemData is bound as it stands here, whereas UpdateCompany wraps it in
                        ' Val first.
                        Dim lcb_prn_StateType As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_StateType, cmb_state.ItemData(cmb_state.SelectedIndex))
                    Else
                        Dim lcb_prn_StateType As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_StateType, Numbers.Zero)
                    End If
                    ' If reading the selected country's item data raises an exception, an empty
                    ' string is bound in its place. The parameter position stays filled and the
                    ' command is still sent.
                    Try
                        Dim lcb_prn_CountryType As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_CountryType, cmb_country.ItemData(cmb_country.SelectedIndex))
                    Catch ex As Exception
                        Dim lcb_prn_CountryType As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_CountryType, "")
                    End Try
                    Dim lcb_prn_listedcom As OleDbParameter = lda_cmd.Parameters.AddWithValue(ESS_Listed, lcb_listedexch)
                    Dim lcb_prn_companytype As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_CompanyType, lcb_com)
                    Dim lcb_prn_depository As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_Depository, lcb_depository)
                    Dim lcb_prn_Revenue As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_Revenue, lcb_listed)
                    Dim lcb_prn_Nature_of_Report As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_NatureOfReport, cmb_NatureOfReport.Text.ToString())
                    Dim lcb_prn_Type_of_IncomeStatement As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_TypeOfIncomeStatement, cmb_TypeOfIncomeStatement.Text.ToString())
                    Dim lcb_prn_Type_of_balanceSheet As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_TypeOfBalanceSheet, cmb_TypeOfBalanceSheet.Text.ToString())
                    Dim lcb_prn_Type_of_CashFlow As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_TypeOfCashFlow, cmb_TypeOfCashFlow.Text.ToString())
                    Dim lcb_prn_Type_PAN As OleDbParameter = lda_cmd.Parameters.AddWithValue(AST_CRP_RPS_CompanyPAN, txt_CompanyPAN.Text.ToString())
                    Dim lcb_PRN_CML As OleDbParameter = lda_cmd.Parameters.AddWithValue(CML_PermRec_Booleanfld, IIf(Chk_YrOfOp.Checked, CML_PermRec_True, CML_PermRec_False))


                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(lcd_conString), _dbpath, DBType_Access)
                    ' This stricter test needs both affected rows and an empty ConnectionStatus
                    ' before result is set to True.
                    If (_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, lda_cmd.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(lda_cmd)) > 0) And (AppHelpers.AppSettings.ConnectionStatus.ToString() = "") Then
                        result = CBool(Numbers.one)
                    Else
                        Dim lcb_Button As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If
                    ' The login statement depends on the first table of _dataSet. With more than
                    ' one row it uses SqlStr_UpdateLoginCrp2, and with zero or one row it uses
                    ' SqlStr_UpdateLogin. Both versions bind login, password and name in the same
                    ' order.
                    If _dataSet.Tables(0).Rows.Count > Numbers.one Then
                        lda_cmd2.CommandText = SqlStr_UpdateLoginCrp2
                        Dim lcb_prn_Login As OleDbParameter = lda_cmd2.Parameters.AddWithValue(CML_prn_AddinID, txt_Login.Text.ToString())
                        Dim lcb_prn_password As OleDbParameter = lda_cmd2.Parameters.AddWithValue(CML_prn_AddinSettings, txt_Password.Text.ToString())
                        Dim Login_prn_Name As OleDbParameter = lda_cmd2.Parameters.AddWithValue(ESS_Name, txt_Name.Text.ToString())
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(lcd_conString), _dbpath, DBType_Access)
                        If (_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, lda_cmd2.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(lda_cmd2)) > 0) And (AppHelpers.AppSettings.ConnectionStatus.ToString() = "") Then
                            result = CBool(Numbers.one)
                        Else
                            Dim lcb_Button As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    Else
                        lda_cmd2.CommandText = SqlStr_UpdateLogin
                        Dim lcb_prn_Login As OleDbParameter = lda_cmd2.Parameters.AddWithValue(CML_prn_AddinID, txt_Login.Text.ToString())
                        Dim lcb_prn_password As OleDbParameter = lda_cmd2.Parameters.AddWithValue(CML_prn_AddinSettings, txt_Password.Text.ToString())
                        Dim Login_prn_Name As OleDbParameter = lda_cmd2.Parameters.AddWithValue(ESS_Name, txt_Name.Text.ToString())
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(lcd_conString), _dbpath, DBType_Access)
                        If (_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, lda_cmd2.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(lda_cmd2)) > 0) And (AppHelpers.AppSettings.ConnectionStatus.ToString() = "") Then
                            result = CBool(Numbers.one)
                        Else
                            Dim lcb_Button As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    End If
                    ' The path is rebuilt on the folder database, but _accessDatabasePath now
                    ' holds the company file name from above. It therefore points at a different
                    ' file from the display-name update at the start.
                    lcb_varfind = _dbpath & CompDBFolder & _accessDatabasePath
                    lcb_cngpath = ESS_Company & lcb_varfind
                    Dim lda_Cmd3 As New OleDbCommand()
                    ' This login write always uses SqlStr_UpdateLoginCrp2 against the folder path,
                    ' whichever branch ran above.
                    lda_Cmd3.CommandText = SqlStr_UpdateLoginCrp2
                    Dim lcb_prn_Login3 As OleDbParameter = lda_Cmd3.Parameters.AddWithValue(CML_prn_AddinID, txt_Login.Text.ToString())
                    Dim lcb_prn_password3 As OleDbParameter = lda_Cmd3.Parameters.AddWithValue(CML_prn_AddinSettings, txt_Password.Text.ToString())
                    Dim Login_prn_Name3 As OleDbParameter = lda_Cmd3.Parameters.AddWithValue(ESS_Name, txt_Name.Text.ToString())
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, lcb_cngpath, _dbpath, DBType_Access)
                    If (_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, lda_Cmd3.CommandText, AppHelpers.AppSettings.ConnectionStatus, App.SessionState.SerializeParameters(lda_Cmd3)) > 0) And (AppHelpers.AppSettings.ConnectionStatus.ToString() = "") Then
                        result = CBool(Numbers.one)
                    Else
                        Dim lcb_Button As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If

                Catch ex As Exception

                End Try
            ' Reached also when the inner block raised an exception. In that case result is
            ' whatever value it held before, because this method only ever sets it to True.
            Return result
        Catch ex As Exception
            ' The message box covers failures outside the inner block, for example while the
            ' display-name command is being built or run. The function then returns False.
            Dim lcb_MsgRes As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Function
End Class
