' Saves the company master form through _remoteServer in two parallel methods, one keyed by
' _primaryCompanyKey and one by _secondaryCompanyKey. Each method first checks that the company's
' target exists and runs a command carrying the display name against a database in the startup
' folder. It then writes the company details and login fields into the company-specific database,
' and finally repeats the login write against a second database in the startup folder. Every
' execute is preceded by InitialiseConn with its own connection string, and a step counts as
' successful only when ExecuteNonQueryNew returns the expected value and AppSettings.LastMessage
' is empty. Both methods overwrite the shared _accessDatabasePath field and the result variable as
' they go.
Imports System.Data.OleDb
Imports App

Partial Public Class Frm_CompanyMas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the result variable once all steps have run. When the existence check fails, or when
    ''' an exception reaches the outer handler, no Return is reached and the function yields False,
    ''' the default for Boolean. A failed step that does not throw only shows
    ''' AppSettings.LastMessage, and the remaining steps still run.
    ''' </summary>
    Private Function SaveCompanyRecord() As Boolean
        ' The checked name joins the company key, a fixed piece, AppSettings.SessionTimeout and a
        ' suffix. The company connection path built later ends with the same SessionTimeout value
        ' followed by the same suffix.
        If _remoteServer.CheckIfExists(Application.StartupPath, _primaryCompanyKey & ManifestDataHolder.GetString2(98329) & AppSettings.SessionTimeout & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage) Then
            Dim SQL As String = ""
            Try
                Dim HoldingCompany As Integer
                Dim RelatedParty As Integer
                Dim AuditState As Integer
                Dim isListed As Integer
                Dim cmd As OleDbCommand
                cmd = New OleDbCommand()
                ' _accessDatabasePath is a form field, not a local. It is set here to a fixed name
                ' for the first command and overwritten after that command with a
                ' SessionTimeout-based name, and the final SQL path reads the overwritten value.
                ' Any other code that reads the field sees whichever value was set last.
                _accessDatabasePath = ManifestDataHolder.GetString2(101799)
                ' Prepares the database file in the startup folder before any command here targets
                ' it, passing the startup folder path, two fixed strings and the file name held in
                ' _accessDatabasePath.
                Dim connectionCreated As Boolean = ConClass.CreateAccessConnection(Application.StartupPath & ManifestDataHolder.GetString2(101818), ManifestDataHolder.GetString2(92299), ManifestDataHolder.GetString2(92310), _accessDatabasePath)
                ' SQL holds a file path here, not a statement; the next lines prefix it to form
                ' the connection string.
                SQL = Application.StartupPath & ManifestDataHolder.GetString2(101818) & _accessDatabasePath
                Dim NatureOfReport As Integer
                Dim CompType As Integer
                Dim ConnString As String = ManifestDataHolder.GetString2(57823) & SQL

                ' The command text, timeout and command type all come from the holder tables. The
                ' two parameters are the display name and AppSettings.SessionTimeout, in that
                ' order in the Parameters collection.
                cmd.CommandText = ManifestDataHolder.GetString2(115323)
                cmd.CommandTimeout = ManifestKeyHolder.GetInt(98240)
                cmd.CommandType = CType(ManifestKeyHolder.GetInt(98244), CommandType)
                ' The display name, not txt_Name, goes to this first database; txt_Name goes to
                ' the company record and the login writes.
                Dim pcomname As OleDbParameter = cmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(100640), StringConverter2.AsString(txt_displayname.Text))
                Dim pdob As OleDbParameter = cmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(109059), AppSettings.SessionTimeout)
                ' InitialiseConn and ExecuteNonQueryNew are both given AppSettings.ReportSubtitle,
                ' and every execute in these methods comes right after an InitialiseConn with the
                ' connection string of the database it writes. Keep that pairing when adding a
                ' step.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, ConnString, Application.StartupPath, ManifestKeyHolder.GetInt(98248))
                ' Success needs the return to equal the expected value from the holder and
                ' LastMessage to be empty; VB's And evaluates both sides. Only the failure branch
                ' does anything: this step never sets result, and a failure does not stop the
                ' steps below.
                If Not CBool(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(cmd)) = ManifestKeyHolder.GetInt(98252) And StringConverter2.AsString(AppSettings.LastMessage) = "") Then
                    MessageBox.Show(AppSettings.LastMessage)
                End If

                ' From here on, _accessDatabasePath holds a name built around
                ' AppSettings.SessionTimeout. It is used inside the company connection path and,
                ' after the login writes, inside the startup-folder path.
                _accessDatabasePath = ManifestDataHolder.GetString2(90135) & AppSettings.SessionTimeout & ManifestDataHolder.GetString2(45517)
                ' Pref_Nominal is a path rooted at the company key. It is unrelated to the
                ' preferred-nominal value that is later read from txt_PrefNominal.
                Dim Pref_Nominal As String = _primaryCompanyKey & ManifestDataHolder.GetString2(3019) & _accessDatabasePath
                Dim Company_Dirr As String = ManifestDataHolder.GetString2(57823) & Pref_Nominal

                Dim AuthCmd As OleDbCommand = New OleDbCommand()
                Dim DirrCmd As OleDbCommand = New OleDbCommand()
                Try
                    ' Each yes/no control maps to one of two integers from the holder. The command
                    ' receives those integers, not the control states.
                    If rbn_holdingyes.Checked Then
                        HoldingCompany = ManifestKeyHolder.GetInt(98268)
                    Else
                        HoldingCompany = ManifestKeyHolder.GetInt(98272)
                    End If
                    If rbtn_SCyes.Checked Then
                        AuditState = ManifestKeyHolder.GetInt(98276)
                    Else
                        AuditState = ManifestKeyHolder.GetInt(98280)
                    End If
                    If rbtn_RPyes.Checked Then
                        RelatedParty = ManifestKeyHolder.GetInt(98284)
                    Else
                        RelatedParty = ManifestKeyHolder.GetInt(98288)
                    End If
                    ' Listed status and company type come from exact text comparisons on the combo
                    ' boxes. Any other text, including an empty one, picks the second value.
                    If cmb_listedcom.Text = ManifestDataHolder.GetString2(108167) Then
                        isListed = ManifestKeyHolder.GetInt(98296)
                    Else
                        isListed = ManifestKeyHolder.GetInt(98300)
                    End If
                    If che_SubsidiaryAvail.Checked Then
                        NatureOfReport = ManifestKeyHolder.GetInt(98304)
                    Else
                        NatureOfReport = ManifestKeyHolder.GetInt(98308)
                    End If
                    If cmb_comptype.Text = ManifestDataHolder.GetString2(106854) Then
                        CompType = ManifestKeyHolder.GetInt(98316)
                    Else
                        CompType = ManifestKeyHolder.GetInt(98320)
                    End If
                    ' Parameters are appended in a fixed order, and the Parameters collection
                    ' keeps that order when SessionState.SerializeParameters hands it over.
                    ' Adding, removing or reordering an entry changes what the remote command
                    ' receives, and both save methods build this list identically.
                    AuthCmd.CommandText = ManifestDataHolder.GetString2(113909)
                    AuthCmd.CommandTimeout = ManifestKeyHolder.GetInt(98324)
                    AuthCmd.CommandType = CType(ManifestKeyHolder.GetInt(98328), CommandType)
                    Dim panmastname As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(100640), StringConverter2.AsString(txt_Name.Text))
                    Dim pancin As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(110875), StringConverter2.AsString(txt_CIN.Text))
                    Dim paAddline1 As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93423), StringConverter2.AsString(txt_AddLine1.Text))
                    Dim paAddline2 As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93442), StringConverter2.AsString(txt_AddLine2.Text))
                    Dim paCity As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93476), StringConverter2.AsString(txt_City.Text))
                    Dim paDistrict As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(100665), StringConverter2.AsString(txt_District.Text))
                    Dim paStateName As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93487), StringConverter2.AsString(cmb_state.Text))
                    Dim paCountryName As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93527), StringConverter2.AsString(cmb_country.Text))
                    Dim paPinCode As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(100684), StringConverter2.AsString(txt_PinCode.Text))
                    Dim paCompType As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(100708), CompType)
                    ' The preferred-nominal text goes through NumberConverter.Format before it is
                    ' sent. The other text fields are sent as strings after
                    ' StringConverter2.AsString.
                    Dim paPrefNominal As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(110884), NumberConverter.Format(StringConverter2.AsString(txt_PrefNominal.Text)))
                    Dim paIsSubsidaryAvailable As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(110915), NatureOfReport)
                    Dim paState As OleDbParameter
                    ' The state's ItemData is read only when the country text matches one fixed
                    ' string. For any other country, a fixed integer from the holder is sent in
                    ' its place, while the state name added above is still sent.
                    If cmb_country.Text = ManifestDataHolder.GetString2(93647) Then
                        paState = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93658), cmb_state.ItemData(cmb_state.SelectedIndex))
                    Else
                        paState = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93658), ManifestKeyHolder.GetInt(98336))
                    End If
                    Dim paCountry As OleDbParameter
                    ' If reading the country's ItemData throws, the catch adds the same parameter
                    ' name with an empty string. The list then still holds one country entry at
                    ' this position, and the parameters after it do not shift.
                    Try
                        paCountry = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93706), cmb_country.ItemData(cmb_country.SelectedIndex))
                    Catch ex As Exception
                        Dim paCountry1 As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93706), "")
                    End Try
                    Dim paIsListedComp As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(110948), isListed)
                    Dim paHoldingComp As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(110977), HoldingCompany)
                    Dim paRelatedParty As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111008), RelatedParty)
                    Dim paAuditState As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111035), AuditState)
                    ' The four report-type combos are sent as their displayed text, unlike the
                    ' yes/no flags above, which are sent as integers.
                    Dim paNatureOfReport As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111072), StringConverter2.AsString(cmb_NatureOfReport.Text))
                    Dim paTypeIncomeStat As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111103), StringConverter2.AsString(cmb_TypeOfIncomeStatement.Text))
                    Dim paTypeOfBs As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111148), StringConverter2.AsString(cmb_TypeOfBalanceSheet.Text))
                    Dim paTypeCashFlow As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111187), StringConverter2.AsString(cmb_TypeOfCashFlow.Text))
                    Dim paFilingCompanyPAN As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111218), StringConverter2.AsString(txt_CompanyPAN.Text))
                    ' IIf evaluates both GetString2 calls and sends one of the two strings
                    ' depending on Chk_YrOfOp.
                    Dim paYrOfOp As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111241), IIf(Chk_YrOfOp.Checked, ManifestDataHolder.GetString2(12221), ManifestDataHolder.GetString2(45514)))
                    ' This company write and the login write after it go to Company_Dirr. Only the
                    ' final login write goes to the startup-folder path.
                    _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, Company_Dirr, Application.StartupPath, ManifestKeyHolder.GetInt(98340))
                    ' On success, result is set from whether a holder integer is non-zero. On
                    ' failure only the message is shown, and result keeps its previous value; each
                    ' later success overwrites it.
                    If _remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, AuthCmd.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(AuthCmd)) = ManifestKeyHolder.GetInt(98344) And StringConverter2.AsString(AppSettings.LastMessage) = "" Then
                        result = ManifestKeyHolder.GetInt(98360) <> 0
                    Else
                        MessageBox.Show(AppSettings.LastMessage)
                    End If

                    ' The row count of one _dataSet table decides which login statement runs on
                    ' the company database. Above the threshold, it is the same text the final
                    ' startup-folder write uses; otherwise it is a different text. If that table
                    ' is missing, the lookup throws, the inner handler rethrows and the outer
                    ' handler shows the message.
                    If _dataSet.Tables(ManifestKeyHolder.GetInt(98364)).Rows.Count > ManifestKeyHolder.GetInt(98368) Then
                        DirrCmd.CommandText = ManifestDataHolder.GetString2(115125)
                        Dim ploginname As OleDbParameter = DirrCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111624), StringConverter2.AsString(txt_Login.Text))
                        Dim ppwd As OleDbParameter = DirrCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111643), StringConverter2.AsString(txt_Password.Text))
                        Dim pname As OleDbParameter = DirrCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111670), StringConverter2.AsString(txt_Name.Text))
                        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, Company_Dirr, Application.StartupPath, ManifestKeyHolder.GetInt(98372))
                        If _remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, DirrCmd.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(DirrCmd)) = ManifestKeyHolder.GetInt(98376) And StringConverter2.AsString(AppSettings.LastMessage) = "" Then
                            result = ManifestKeyHolder.GetInt(98392) <> 0
                        Else
                            MessageBox.Show(AppSettings.LastMessage)
                        End If
                    Else
                        ' This branch uses a different statement text but binds the same three
                        ' values in the same order as the branch above, so only the text decides
                        ' how the login row is written.
                        DirrCmd.CommandText = ManifestDataHolder.GetString2(111330)
                        Dim ploginname As OleDbParameter = DirrCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111624), StringConverter2.AsString(txt_Login.Text))
                        Dim ppwd As OleDbParameter = DirrCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111643), StringConverter2.AsString(txt_Password.Text))
                        Dim pname As OleDbParameter = DirrCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111670), StringConverter2.AsString(txt_Name.Text))
                        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, Company_Dirr, Application.StartupPath, ManifestKeyHolder.GetInt(98396))
                        If _remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, DirrCmd.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(DirrCmd)) = ManifestKeyHolder.GetInt(98400) And StringConverter2.AsString(AppSettings.LastMessage) = "" Then
                            result = ManifestKeyHolder.GetInt(98416) <> 0
                        Else
                            MessageBox.Show(AppSettings.LastMessage)
                        End If
                    End If

                    ' SQL is rebuilt from the current value of _accessDatabasePath, so
                    ' MainFilePath names the SessionTimeout-based file in the startup folder
                    ' rather than the file the first command used.
                    SQL = Application.StartupPath & ManifestDataHolder.GetString2(101818) & _accessDatabasePath
                    Dim MainFilePath As String = ManifestDataHolder.GetString2(57823) & SQL
                    Dim Command As OleDbCommand = New OleDbCommand()
                    ' This final write sends login, password and name with the same text as the
                    ' first branch above, this time to the startup-folder database. Its outcome is
                    ' the last one to set result.
                    Command.CommandText = ManifestDataHolder.GetString2(115125)
                    Dim ploginname1 As OleDbParameter = Command.Parameters.AddWithValue(ManifestDataHolder.GetString2(111624), StringConverter2.AsString(txt_Login.Text))
                    Dim ppwd1 As OleDbParameter = Command.Parameters.AddWithValue(ManifestDataHolder.GetString2(111643), StringConverter2.AsString(txt_Password.Text))
                    Dim pname1 As OleDbParameter = Command.Parameters.AddWithValue(ManifestDataHolder.GetString2(111670), StringConverter2.AsString(txt_Name.Text))
                    _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, MainFilePath, Application.StartupPath, ManifestKeyHolder.GetInt(98420))
                    If _remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, Command.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(Command)) = ManifestKeyHolder.GetInt(98424) And StringConverter2.AsString(AppSettings.LastMessage) = "" Then
                        result = ManifestKeyHolder.GetInt(98440) <> 0
                    Else
                        MessageBox.Show(AppSettings.LastMessage)
                    End If
                Catch ex As Exception
                    ' The inner handler clears result and rethrows to the outer handler, which
                    ' shows the message. The rethrow skips the Return, so the function yields
                    ' False.
                    result = False
                    Throw
                End Try
                Return result
            Catch ex As Exception
                ' The box style is a holder integer cast to MsgBoxStyle. After it, the method ends
                ' without a Return.
                MsgBox(ex.Message, CType(ManifestKeyHolder.GetInt(98444), MsgBoxStyle))
            End Try
        End If
    End Function

    ''' <summary>
    ''' Runs the same four steps as SaveCompanyRecord, but roots the existence check and the company
    ''' connection at _secondaryCompanyKey. Its timeouts, expected return values and flag values
    ''' come from its own range of holder entries. Both methods read the same form controls and
    ''' write the shared _accessDatabasePath and result, so after running both, those fields hold
    ''' what the second one set. Any change to the parameter list has to be made in both.
    ''' </summary>
    Private Function SaveCompanyRecordSecondary() As Boolean
        ' Only the company key differs from the primary check. If this target is absent, the
        ' method returns False without touching _accessDatabasePath or result.
        If _remoteServer.CheckIfExists(Application.StartupPath, _secondaryCompanyKey & ManifestDataHolder.GetString2(98329) & AppSettings.SessionTimeout & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage) Then
            Dim SQL As String = ""
            Try
                Dim HoldingCompany As Integer
                Dim RelatedParty As Integer
                Dim AuditState As Integer
                Dim isListed As Integer
                Dim cmd As OleDbCommand
                cmd = New OleDbCommand()
                ' Resets the shared field to the fixed first-database name, even if a primary save
                ' has just left it holding the SessionTimeout-based name.
                _accessDatabasePath = ManifestDataHolder.GetString2(101799)
                Dim connectionCreated As Boolean = ConClass.CreateAccessConnection(Application.StartupPath & ManifestDataHolder.GetString2(101818), ManifestDataHolder.GetString2(92299), ManifestDataHolder.GetString2(92310), _accessDatabasePath)
                SQL = Application.StartupPath & ManifestDataHolder.GetString2(101818) & _accessDatabasePath
                Dim NatureOfReport As Integer
                Dim CompType As Integer
                Dim ConnString As String = ManifestDataHolder.GetString2(57823) & SQL

                cmd.CommandText = ManifestDataHolder.GetString2(115323)
                ' The timeout and command type come from this method's own holder entries, so
                ' editing the primary method's entries does not affect them.
                cmd.CommandTimeout = ManifestKeyHolder.GetInt(98448)
                cmd.CommandType = CType(ManifestKeyHolder.GetInt(98452), CommandType)
                Dim pcomname As OleDbParameter = cmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(100640), StringConverter2.AsString(txt_displayname.Text))
                Dim pdob As OleDbParameter = cmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(109059), AppSettings.SessionTimeout)
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, ConnString, Application.StartupPath, ManifestKeyHolder.GetInt(98456))
                ' This first command writes the display name to the same startup-folder database
                ' as the primary save, since that path does not involve the company key.
                If Not CBool(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(cmd)) = ManifestKeyHolder.GetInt(98460) And StringConverter2.AsString(AppSettings.LastMessage) = "") Then
                    MessageBox.Show(AppSettings.LastMessage)
                End If

                _accessDatabasePath = ManifestDataHolder.GetString2(90135) & AppSettings.SessionTimeout & ManifestDataHolder.GetString2(45517)
                ' After the existence check, this is the only place the secondary key is used; the
                ' company-detail write and the branch login write below go to this path.
                Dim Pref_Nominal As String = _secondaryCompanyKey & ManifestDataHolder.GetString2(3019) & _accessDatabasePath
                Dim Company_Dirr As String = ManifestDataHolder.GetString2(57823) & Pref_Nominal

                Dim AuthCmd As OleDbCommand = New OleDbCommand()
                Dim DirrCmd As OleDbCommand = New OleDbCommand()
                Try
                    ' The control-to-integer choice matches the primary save, but each value is
                    ' read from this method's own holder entries.
                    If rbn_holdingyes.Checked Then
                        HoldingCompany = ManifestKeyHolder.GetInt(98476)
                    Else
                        HoldingCompany = ManifestKeyHolder.GetInt(98480)
                    End If
                    If rbtn_SCyes.Checked Then
                        AuditState = ManifestKeyHolder.GetInt(98484)
                    Else
                        AuditState = ManifestKeyHolder.GetInt(98488)
                    End If
                    If rbtn_RPyes.Checked Then
                        RelatedParty = ManifestKeyHolder.GetInt(98492)
                    Else
                        RelatedParty = ManifestKeyHolder.GetInt(98496)
                    End If
                    If cmb_listedcom.Text = ManifestDataHolder.GetString2(108167) Then
                        isListed = ManifestKeyHolder.GetInt(98504)
                    Else
                        isListed = ManifestKeyHolder.GetInt(98508)
                    End If
                    If che_SubsidiaryAvail.Checked Then
                        NatureOfReport = ManifestKeyHolder.GetInt(98512)
                    Else
                        NatureOfReport = ManifestKeyHolder.GetInt(98516)
                    End If
                    If cmb_comptype.Text = ManifestDataHolder.GetString2(106854) Then
                        CompType = ManifestKeyHolder.GetInt(98524)
                    Else
                        CompType = ManifestKeyHolder.GetInt(98528)
                    End If
                    AuthCmd.CommandText = ManifestDataHolder.GetString2(113909)
                    AuthCmd.CommandTimeout = ManifestKeyHolder.GetInt(98532)
                    AuthCmd.CommandType = CType(ManifestKeyHolder.GetInt(98536), CommandType)
                    Dim panmastname As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(100640), StringConverter2.AsString(txt_Name.Text))
                    Dim pancin As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(110875), StringConverter2.AsString(txt_CIN.Text))
                    Dim paAddline1 As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93423), StringConverter2.AsString(txt_AddLine1.Text))
                    Dim paAddline2 As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93442), StringConverter2.AsString(txt_AddLine2.Text))
                    Dim paCity As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93476), StringConverter2.AsString(txt_City.Text))
                    Dim paDistrict As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(100665), StringConverter2.AsString(txt_District.Text))
                    Dim paStateName As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93487), StringConverter2.AsString(cmb_state.Text))
                    Dim paCountryName As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93527), StringConverter2.AsString(cmb_country.Text))
                    Dim paPinCode As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(100684), StringConverter2.AsString(txt_PinCode.Text))
                    Dim paCompType As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(100708), CompType)
                    Dim paPrefNominal As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(110884), NumberConverter.Format(StringConverter2.AsString(txt_PrefNominal.Text)))
                    Dim paIsSubsidaryAvailable As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(110915), NatureOfReport)
                    Dim paState As OleDbParameter
                    If cmb_country.Text = ManifestDataHolder.GetString2(93647) Then
                        paState = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93658), cmb_state.ItemData(cmb_state.SelectedIndex))
                    Else
                        paState = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93658), ManifestKeyHolder.GetInt(98544))
                    End If
                    Dim paCountry As OleDbParameter
                    Try
                        paCountry = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93706), cmb_country.ItemData(cmb_country.SelectedIndex))
                    Catch ex As Exception
                        Dim paCountry1 As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(93706), "")
                    End Try
                    Dim paIsListedComp As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(110948), isListed)
                    Dim paHoldingComp As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(110977), HoldingCompany)
                    Dim paRelatedParty As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111008), RelatedParty)
                    Dim paAuditState As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111035), AuditState)
                    Dim paNatureOfReport As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111072), StringConverter2.AsString(cmb_NatureOfReport.Text))
                    Dim paTypeIncomeStat As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111103), StringConverter2.AsString(cmb_TypeOfIncomeStatement.Text))
                    Dim paTypeOfBs As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111148), StringConverter2.AsString(cmb_TypeOfBalanceSheet.Text))
                    Dim paTypeCashFlow As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111187), StringConverter2.AsString(cmb_TypeOfCashFlow.Text))
                    Dim paFilingCompanyPAN As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111218), StringConverter2.AsString(txt_CompanyPAN.Text))
                    Dim paYrOfOp As OleDbParameter = AuthCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111241), IIf(Chk_YrOfOp.Checked, ManifestDataHolder.GetString2(12221), ManifestDataHolder.GetString2(45514)))
                    _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, Company_Dirr, Application.StartupPath, ManifestKeyHolder.GetInt(98548))
                    ' A failure here is only reported, and the login writes still run against the
                    ' secondary company database.
                    If _remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, AuthCmd.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(AuthCmd)) = ManifestKeyHolder.GetInt(98552) And StringConverter2.AsString(AppSettings.LastMessage) = "" Then
                        result = ManifestKeyHolder.GetInt(98568) <> 0
                    Else
                        MessageBox.Show(AppSettings.LastMessage)
                    End If

                    ' This method does not fill _dataSet. Its state at call time decides which
                    ' login statement the secondary company database receives.
                    If _dataSet.Tables(ManifestKeyHolder.GetInt(98572)).Rows.Count > ManifestKeyHolder.GetInt(98576) Then
                        DirrCmd.CommandText = ManifestDataHolder.GetString2(115125)
                        Dim ploginname As OleDbParameter = DirrCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111624), StringConverter2.AsString(txt_Login.Text))
                        Dim ppwd As OleDbParameter = DirrCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111643), StringConverter2.AsString(txt_Password.Text))
                        Dim pname As OleDbParameter = DirrCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111670), StringConverter2.AsString(txt_Name.Text))
                        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, Company_Dirr, Application.StartupPath, ManifestKeyHolder.GetInt(98580))
                        If _remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, DirrCmd.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(DirrCmd)) = ManifestKeyHolder.GetInt(98584) And StringConverter2.AsString(AppSettings.LastMessage) = "" Then
                            result = ManifestKeyHolder.GetInt(98600) <> 0
                        Else
                            MessageBox.Show(AppSettings.LastMessage)
                        End If
                    Else
                        DirrCmd.CommandText = ManifestDataHolder.GetString2(111330)
                        Dim ploginname As OleDbParameter = DirrCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111624), StringConverter2.AsString(txt_Login.Text))
                        Dim ppwd As OleDbParameter = DirrCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111643), StringConverter2.AsString(txt_Password.Text))
                        Dim pname As OleDbParameter = DirrCmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(111670), StringConverter2.AsString(txt_Name.Text))
                        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, Company_Dirr, Application.StartupPath, ManifestKeyHolder.GetInt(98604))
                        If _remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, DirrCmd.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(DirrCmd)) = ManifestKeyHolder.GetInt(98608) And StringConverter2.AsString(AppSettings.LastMessage) = "" Then
                            result = ManifestKeyHolder.GetInt(98624) <> 0
                        Else
                            MessageBox.Show(AppSettings.LastMessage)
                        End If
                    End If

                    ' The final login write goes to the same startup-folder file the primary save
                    ' uses. When both saves run, that file receives the same login, password and
                    ' name twice.
                    SQL = Application.StartupPath & ManifestDataHolder.GetString2(101818) & _accessDatabasePath
                    Dim MainFilePath As String = ManifestDataHolder.GetString2(57823) & SQL
                    Dim Command As OleDbCommand = New OleDbCommand()
                    Command.CommandText = ManifestDataHolder.GetString2(115125)
                    Dim ploginname1 As OleDbParameter = Command.Parameters.AddWithValue(ManifestDataHolder.GetString2(111624), StringConverter2.AsString(txt_Login.Text))
                    Dim ppwd1 As OleDbParameter = Command.Parameters.AddWithValue(ManifestDataHolder.GetString2(111643), StringConverter2.AsString(txt_Password.Text))
                    Dim pname1 As OleDbParameter = Command.Parameters.AddWithValue(ManifestDataHolder.GetString2(111670), StringConverter2.AsString(txt_Name.Text))
                    _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, MainFilePath, Application.StartupPath, ManifestKeyHolder.GetInt(98628))
                    If _remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, Command.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(Command)) = ManifestKeyHolder.GetInt(98632) And StringConverter2.AsString(AppSettings.LastMessage) = "" Then
                        result = ManifestKeyHolder.GetInt(98648) <> 0
                    Else
                        MessageBox.Show(AppSettings.LastMessage)
                    End If
                Catch ex As Exception
                    ' Rethrowing passes the exception to the outer handler below, which shows it.
                    ' result is left False for any code that reads it afterward.
                    result = False
                    Throw
                End Try
                Return result
            Catch ex As Exception
                MsgBox(ex.Message, CType(ManifestKeyHolder.GetInt(98652), MsgBoxStyle))
            End Try
        End If
    End Function
End Class
