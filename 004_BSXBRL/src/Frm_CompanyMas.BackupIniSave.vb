Imports System.Data.OleDb
Imports App

Partial Public Class Frm_CompanyMas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the company master form when CheckIfExists passes for _primaryKey. It deletes the row
    ''' chosen by the display name through the backup path, then inserts the full company row and a
    ''' login row through the key-based connection text. Last, it inserts the login row again
    ''' through a path built from CompanyName2. When the check fails nothing runs, and the function
    ''' returns False, the default of a Boolean function whose name is never assigned.
    ''' </summary>
    Private Function SaveCompanyPrimary2() As Boolean
        ' The check text is _primaryKey followed by "' and ACID=", the company id and "; ", so
        ' with id 5 it is _primaryKey & "' and ACID=5; ".
        If _remoteServer.CheckIfExists(pub_ConApp, _primaryKey & "' and ACID=" & AppSettings.CompanyName2 & "; ", AppSettings.ConnectionStatus) Then
            Dim strPath As String = ""
            Try
                ' These hold 0 or 1 flags, read from the form's radio buttons, check box and combo
                ' boxes just before the insert.
                Dim pages, consol, cameo, cinNotLisCom As Integer
                Dim _cmd As OleDbCommand = New OleDbCommand()
                ' The relative backup path goes into the shared field _accessDatabasePath, which
                ' CreateAccessConnection receives and strPath appends. The field is overwritten
                ' further down with the company id, and that changes the path the last insert
                ' uses.
                _accessDatabasePath = "\Bakup_ddmmyy_ini\BackupIni.mdb"
                Dim conSetup As Boolean = ConClass.CreateAccessConnection(pub_ConApp & "Data\BackupIni.mdb", "admin", "admin", _accessDatabasePath)
                ' strPath joins the data file path and the relative path with no separator. For
                ' example, pub_ConApp "C:\App\" gives
                ' "C:\App\Data\BackupIni.mdb\Bakup_ddmmyy_ini\BackupIni.mdb", and the delete runs
                ' against this text.
                strPath = pub_ConApp & "Data\BackupIni.mdb" & _accessDatabasePath
                Dim subsidaveal, comptype As Integer
                Dim strPathNew As String = "" & strPath

                ' In OleDb a CommandTimeout of 0 means the command waits with no time limit.
                _cmd.CommandText = "Delete from tbl_CompanyMas where Name=?"
                _cmd.CommandTimeout = 0
                _cmd.CommandType = CommandType.Text
                ' OleDb binds parameters by position, not by name, so the first value added fills
                ' the single placeholder. That value is the trimmed display-name box, not
                ' txt_Name, so it decides which rows are deleted.
                Dim del As OleDbParameter = _cmd.Parameters.AddWithValue("Name", Trim(txt_displayname.Text))
                Dim dob As OleDbParameter = _cmd.Parameters.AddWithValue("ACID", AppSettings.CompanyName2)
                ' Each statement in this method is preceded by InitialiseConn with the path or
                ' connection text it should reach; the delete uses strPathNew.
                _remoteServer.InitialiseConn(AppSettings.Connection, strPathNew, pub_ConApp, 0)
                ' Success means ExecuteNonQueryNew returned exactly 1 and left ConnectionStatus
                ' blank; the non-short-circuit And evaluates both sides. Any other outcome, such
                ' as deleting zero or two rows, shows the status text, but the save still goes on
                ' to the inserts.
                If Not CBool(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, NonQuery(_cmd), AppSettings.ConnectionStatus, pub_ExecuteScaler(_cmd)) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                    Dim dres As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If

                ' From here _accessDatabasePath holds the company id and "; ", e.g. "5; ". Both
                ' the key-based connection text and the rebuilt strPath further down use it.
                _accessDatabasePath = "" & AppSettings.CompanyName2 & "; "
                Dim strPathName As String = _primaryKey & " " & _accessDatabasePath
                ' The binary If returns its first operand when it is not Nothing, and a
                ' concatenation is never Nothing, so constr is always strPathName, e.g.
                ' _primaryKey & " 5; ".
                Dim constr As Object = If("" & strPathName, "")

                Dim _cmd2 As OleDbCommand = New OleDbCommand()
                Dim _cmd3 As OleDbCommand = New OleDbCommand()
                ' Exceptions from here on, such as a bad number or a missing data table, land in
                ' the inner Catch, which sets result to False and shows the message. Every
                ' statement after the failing one is skipped, including later inserts.
                Try

                    ' Each radio button or check box becomes a 1/0 integer. The variable names do
                    ' not match the columns they fill, so follow the parameter positions below.
                    If rbn_holdingyes.Checked Then
                        pages = 1
                    Else
                        pages = 0
                    End If
                    If rbtn_SCyes.Checked Then
                        cameo = 1
                    Else
                        cameo = 0
                    End If
                    If rbtn_RPyes.Checked Then
                        consol = 1
                    Else
                        consol = 0
                    End If
                    ' cinNotLisCom is 1 only when the listed-company box shows no text at all; any
                    ' text, even a space, gives 0.
                    If cmb_listedcom.Text = "" Then
                        cinNotLisCom = 1
                    Else
                        cinNotLisCom = 0
                    End If
                    If che_SubsidiaryAvail.Checked Then
                        subsidaveal = 1
                    Else
                        subsidaveal = 0
                    End If
                    ' comptype is 1 only for the exact text "Dependant on Holding Co" in the
                    ' company type box; any other text gives 0.
                    If cmb_comptype.Text = "Dependant on Holding Co" Then
                        comptype = 1
                    Else
                        comptype = 0
                    End If
                    ' The column list has 24 names and 24 placeholders, and the 24 AddWithValue
                    ' calls below fill them in order. Adding, removing or reordering one parameter
                    ' shifts every later value into a different column.
                    _cmd2.CommandText = "Insert into tbl_CompanyMas (Name,CIN,AddLine1,AddLine2,City,Distict,State,Country, " & _
                                 "PinCode,CompanyType,PrefixNominal,CamRibbon,StateID,CountryID,IsHolding,ConsolidatedList,CamYo,SubsidiaryAvailable, " & _
                                 "NatureOfReportDesc,TypeOfIncomeStatementDesc,TypeOfBalanceSheetDesc,TypeOfCashFlowDesc,CompanyPAN, CamYearly)" & _
                                  " Values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                    _cmd2.CommandTimeout = 0
                    _cmd2.CommandType = CommandType.Text
                    Dim prmName As OleDbParameter = _cmd2.Parameters.AddWithValue("Name", Trim(txt_Name.Text))
                    Dim prmCIN As OleDbParameter = _cmd2.Parameters.AddWithValue("CIN", Trim(txt_CIN.Text))
                    Dim prmAddLine1 As OleDbParameter = _cmd2.Parameters.AddWithValue("AddLine1", Trim(txt_AddLine1.Text))
                    Dim prmAddLine2 As OleDbParameter = _cmd2.Parameters.AddWithValue("AddLine2", Trim(txt_AddLine2.Text))
                    Dim prmCity As OleDbParameter = _cmd2.Parameters.AddWithValue("City", Trim(txt_City.Text))
                    Dim prmDistrict As OleDbParameter = _cmd2.Parameters.AddWithValue("Distict", Trim(txt_District.Text))
                    Dim prmState As OleDbParameter = _cmd2.Parameters.AddWithValue("State", Trim(cmb_state.Text))
                    Dim prmCountry As OleDbParameter = _cmd2.Parameters.AddWithValue("Country", Trim(cmb_country.Text))
                    Dim prmPinCode As OleDbParameter = _cmd2.Parameters.AddWithValue("PinCode", Trim(txt_PinCode.Text))
                    Dim prmCompanyType As OleDbParameter = _cmd2.Parameters.AddWithValue("CompanyType", comptype)
                    ' CDec throws on an empty or non-numeric nominal value: "" or "abc" fails,
                    ' while " 10 " trims to "10" and becomes 10D. The throw reaches the inner
                    ' Catch before any insert runs.
                    Dim prmPrefixNominal As OleDbParameter = _cmd2.Parameters.AddWithValue("PrefixNominal", CDec(Trim(txt_PrefNominal.Text)))
                    Dim prmSubsidiary As OleDbParameter = _cmd2.Parameters.AddWithValue("CamRibbon", subsidaveal)
                    ' StateID, the 13th value, comes from the state box's ItemData only when the
                    ' country text is exactly "India"; for any other country 0 is bound.
                    If cmb_country.Text = "India" Then
                        Dim stateid As OleDbParameter = _cmd2.Parameters.AddWithValue("StateID", cmb_state.ItemData(cmb_state.SelectedIndex))
                    Else
                        Dim stateid As OleDbParameter = _cmd2.Parameters.AddWithValue("StateID", 0)
                    End If
                    Dim strPathNew2 As String
                    Dim _cmd5 As OleDbCommand
                    ' The 14th value, bound under the name CamEo, fills CountryID. If reading the
                    ' country's ItemData throws, an empty string is bound instead, so the count
                    ' and order of parameters stay intact.
                    Try
                        Dim cunid As OleDbParameter = _cmd2.Parameters.AddWithValue("CamEo", cmb_country.ItemData(cmb_country.SelectedIndex))
                    Catch ex As Exception
                        Dim cunid As OleDbParameter = _cmd2.Parameters.AddWithValue("CamEo", "")
                    End Try
                    ' Positions 15 to 18 place cinNotLisCom in IsHolding, pages in
                    ' ConsolidatedList, consol in CamYo and cameo in SubsidiaryAvailable.
                    Dim prmListedCompany As OleDbParameter = _cmd2.Parameters.AddWithValue("IsHolding", cinNotLisCom)
                    Dim prmHolding As OleDbParameter = _cmd2.Parameters.AddWithValue("ConsolidatedList", pages)
                    Dim prmRelatedParty As OleDbParameter = _cmd2.Parameters.AddWithValue("CamYo", consol)
                    Dim prmSubCompany As OleDbParameter = _cmd2.Parameters.AddWithValue("SubsidiaryAvailable", cameo)
                    Dim prmNatureOfReport As OleDbParameter = _cmd2.Parameters.AddWithValue("NatureOfReportDesc", Trim(cmb_NatureOfReport.Text))
                    Dim prmIncomeStatement As OleDbParameter = _cmd2.Parameters.AddWithValue("TypeOfIncomeStatementDesc", Trim(cmb_TypeOfIncomeStatement.Text))
                    Dim prmBalanceSheet As OleDbParameter = _cmd2.Parameters.AddWithValue("TypeOfBalanceSheetDesc", Trim(cmb_TypeOfBalanceSheet.Text))
                    Dim prmCashFlow As OleDbParameter = _cmd2.Parameters.AddWithValue("TypeOfCashFlowDesc", Trim(cmb_TypeOfCashFlow.Text))
                    Dim prmCompanyPAN As OleDbParameter = _cmd2.Parameters.AddWithValue("CompanyPAN", Trim(txt_CompanyPAN.Text))
                    ' The 24th value, named Camcorder, fills CamYearly with the text "True" or
                    ' "False" rather than a Boolean.
                    Dim prmYearOfOperation As OleDbParameter = _cmd2.Parameters.AddWithValue("Camcorder", IIf(Chk_YrOfOp.Checked, "True", "False"))

                    ' The company row goes through constr, the key-and-id text, not through the
                    ' backup path the delete used.
                    _remoteServer.InitialiseConn(AppSettings.Connection, CStr(constr), pub_ConApp, 0)
                    ' result is set only on success. A failed insert shows the status text, leaves
                    ' result as it was, and execution goes on to the login insert.
                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, NonQuery(_cmd2), AppSettings.ConnectionStatus, pub_ExecuteScaler(_cmd2)) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim dres2 As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If

                    ' Both branches run the same three-value insert of login, password and company
                    ' name through constr; the row count of _dataSet's first table only selects
                    ' the branch. A _dataSet with no tables throws into the inner Catch.
                    If _dataSet.Tables(0).Rows.Count > 0 Then
                        ' _cmd3 and _cmd5 keep OleDbCommand's default CommandType of Text and its
                        ' default timeout, unlike _cmd2 and _cmd, which set a timeout of 0.
                        _cmd3.CommandText = "Insert into tbl_CompanyMas (Login,Password,CompanyName)" & _
                                     " Values (?,?,?)"
                        Dim prmLogin As OleDbParameter = _cmd3.Parameters.AddWithValue("Login", Trim(txt_Login.Text))
                        Dim prmPassword As OleDbParameter = _cmd3.Parameters.AddWithValue("Password", Trim(txt_Password.Text))
                        Dim prmCompanyName As OleDbParameter = _cmd3.Parameters.AddWithValue("CompanyName", Trim(txt_Name.Text))
                        _remoteServer.InitialiseConn(AppSettings.Connection, CStr(constr), pub_ConApp, 0)
                        If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, NonQuery(_cmd3), AppSettings.ConnectionStatus, pub_ExecuteScaler(_cmd3)) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim dres2 As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                        End If
                    Else
                        _cmd3.CommandText = "Insert into tbl_CompanyMas (Login,Password,CompanyName)" & _
                                     " Values (?,?,?)"
                        Dim prmLogin As OleDbParameter = _cmd3.Parameters.AddWithValue("Login", Trim(txt_Login.Text))
                        Dim prmPassword As OleDbParameter = _cmd3.Parameters.AddWithValue("Password", Trim(txt_Password.Text))
                        Dim prmCompanyName As OleDbParameter = _cmd3.Parameters.AddWithValue("CompanyName", Trim(txt_Name.Text))
                        _remoteServer.InitialiseConn(AppSettings.Connection, CStr(constr), pub_ConApp, 0)
                        If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, NonQuery(_cmd3), AppSettings.ConnectionStatus, pub_ExecuteScaler(_cmd3)) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim dres2 As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                        End If
                    End If

                    ' strPath is rebuilt with the overwritten field, so it now ends with the
                    ' company id, e.g. "C:\App\Data\BackupIni.mdb5; ", and the third insert goes
                    ' there.
                    strPath = pub_ConApp & "Data\BackupIni.mdb" & _accessDatabasePath
                    strPathNew2 = "" & strPath
                    _cmd5 = New OleDbCommand()
                    _cmd5.CommandText = "Insert into tbl_CompanyMas (Login,Password,CompanyName)" & _
                                 " Values (?,?,?)"
                    Dim prmLogin2 As OleDbParameter = _cmd5.Parameters.AddWithValue("Login", Trim(txt_Login.Text))
                    Dim prmPassword2 As OleDbParameter = _cmd5.Parameters.AddWithValue("Password", Trim(txt_Password.Text))
                    Dim prmCompanyName2 As OleDbParameter = _cmd5.Parameters.AddWithValue("CompanyName", Trim(txt_Name.Text))
                    ' The same login, password and company name are inserted once more, now
                    ' through the id-based path.
                    _remoteServer.InitialiseConn(AppSettings.Connection, strPathNew2, pub_ConApp, 0)
                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, NonQuery(_cmd5), AppSettings.ConnectionStatus, pub_ExecuteScaler(_cmd5)) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim dres3 As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                Catch ex As Exception
                    result = False
                    Dim innerMsg As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.OkOnly)
                End Try

                ' The return is result as it stands after the steps above. Each successful insert
                ' sets it True and the inner Catch sets it False; nothing else in this method
                ' assigns it.
                SaveCompanyPrimary2 = result

            Catch ex As Exception
                ' This catches failures before the inner Try, for example in
                ' CreateAccessConnection or the delete, and shows the message. The function name
                ' is never assigned on that path, so the caller gets False.
                Dim msgResult As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            End Try
        End If
    End Function


    ''' <summary>
    ''' Follows the same steps as SaveCompanyPrimary2, with _secondaryKey in place of _primaryKey in
    ''' the existence check and in the connection text for the company and login inserts. The delete
    ''' and the last insert still use the backup-based paths.
    ''' </summary>
    Private Function SaveCompanySecondary2() As Boolean
        ' With company id 12 the check text is _secondaryKey & "' and ACID=12; ".
        If _remoteServer.CheckIfExists(pub_ConApp, _secondaryKey & "' and ACID=" & AppSettings.CompanyName2 & "; ", AppSettings.ConnectionStatus) Then
            Dim strPath As String = ""
            Try
                Dim pages, consol, cameo, cinNotLisCom As Integer
                Dim _cmd As OleDbCommand = New OleDbCommand()
                ' Setting the shared field again here means a call made after SaveCompanyPrimary2
                ' starts from the backup path, not from the id text that method left in the field.
                _accessDatabasePath = "\Bakup_ddmmyy_ini\BackupIni.mdb"
                Dim conSetup As Boolean = ConClass.CreateAccessConnection(pub_ConApp & "Data\BackupIni.mdb", "admin", "admin", _accessDatabasePath)
                strPath = pub_ConApp & "Data\BackupIni.mdb" & _accessDatabasePath
                Dim subsidaveal, comptype As Integer
                Dim strPathNew As String = "" & strPath

                _cmd.CommandText = "Delete from tbl_CompanyMas where Name=?"
                _cmd.CommandTimeout = 0
                _cmd.CommandType = CommandType.Text
                ' As in the primary save, only the first value binds to the placeholder, so the
                ' trimmed display name chooses the deleted rows.
                Dim del As OleDbParameter = _cmd.Parameters.AddWithValue("Name", Trim(txt_displayname.Text))
                Dim dob As OleDbParameter = _cmd.Parameters.AddWithValue("ACID", AppSettings.CompanyName2)
                _remoteServer.InitialiseConn(AppSettings.Connection, strPathNew, pub_ConApp, 0)
                ' A failed or unexpected delete count only shows the status; the inserts below
                ' still run.
                If Not CBool(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, NonQuery(_cmd), AppSettings.ConnectionStatus, pub_ExecuteScaler(_cmd)) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                    Dim dres As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If

                ' The field now holds the id and "; ", e.g. "12; ", for both constr and the final
                ' strPath.
                _accessDatabasePath = "" & AppSettings.CompanyName2 & "; "
                Dim strPathName As String = _secondaryKey & " " & _accessDatabasePath
                ' constr is always strPathName, e.g. _secondaryKey & " 12; ".
                Dim constr As Object = If("" & strPathName, "")

                Dim _cmd2 As OleDbCommand = New OleDbCommand()
                Dim _cmd3 As OleDbCommand = New OleDbCommand()
                Try

                    ' The flags are read from the same controls and in the same way as in the
                    ' primary save, so both stores get the same values.
                    If rbn_holdingyes.Checked Then
                        pages = 1
                    Else
                        pages = 0
                    End If
                    If rbtn_SCyes.Checked Then
                        cameo = 1
                    Else
                        cameo = 0
                    End If
                    If rbtn_RPyes.Checked Then
                        consol = 1
                    Else
                        consol = 0
                    End If
                    If cmb_listedcom.Text = "" Then
                        cinNotLisCom = 1
                    Else
                        cinNotLisCom = 0
                    End If
                    If che_SubsidiaryAvail.Checked Then
                        subsidaveal = 1
                    Else
                        subsidaveal = 0
                    End If
                    If cmb_comptype.Text = "Dependant on Holding Co" Then
                        comptype = 1
                    Else
                        comptype = 0
                    End If
                    ' The column order and the 24 parameter positions match SaveCompanyPrimary2's,
                    ' so both stores receive the same layout.
                    _cmd2.CommandText = "Insert into tbl_CompanyMas (Name,CIN,AddLine1,AddLine2,City,Distict,State,Country, " & _
                                 "PinCode,CompanyType,PrefixNominal,CamRibbon,StateID,CountryID,IsHolding,ConsolidatedList,CamYo,SubsidiaryAvailable, " & _
                                 "NatureOfReportDesc,TypeOfIncomeStatementDesc,TypeOfBalanceSheetDesc,TypeOfCashFlowDesc,CompanyPAN, CamYearly)" & _
                                  " Values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                    _cmd2.CommandTimeout = 0
                    _cmd2.CommandType = CommandType.Text
                    Dim prmName As OleDbParameter = _cmd2.Parameters.AddWithValue("Name", Trim(txt_Name.Text))
                    Dim prmCIN As OleDbParameter = _cmd2.Parameters.AddWithValue("CIN", Trim(txt_CIN.Text))
                    Dim prmAddLine1 As OleDbParameter = _cmd2.Parameters.AddWithValue("AddLine1", Trim(txt_AddLine1.Text))
                    Dim prmAddLine2 As OleDbParameter = _cmd2.Parameters.AddWithValue("AddLine2", Trim(txt_AddLine2.Text))
                    Dim prmCity As OleDbParameter = _cmd2.Parameters.AddWithValue("City", Trim(txt_City.Text))
                    Dim prmDistrict As OleDbParameter = _cmd2.Parameters.AddWithValue("Distict", Trim(txt_District.Text))
                    Dim prmState As OleDbParameter = _cmd2.Parameters.AddWithValue("State", Trim(cmb_state.Text))
                    Dim prmCountry As OleDbParameter = _cmd2.Parameters.AddWithValue("Country", Trim(cmb_country.Text))
                    Dim prmPinCode As OleDbParameter = _cmd2.Parameters.AddWithValue("PinCode", Trim(txt_PinCode.Text))
                    Dim prmCompanyType As OleDbParameter = _cmd2.Parameters.AddWithValue("CompanyType", comptype)
                    ' An empty or non-numeric nominal value throws here; the inner Catch then
                    ' shows it, and neither this row nor the login rows are inserted.
                    Dim prmPrefixNominal As OleDbParameter = _cmd2.Parameters.AddWithValue("PrefixNominal", CDec(Trim(txt_PrefNominal.Text)))
                    Dim prmSubsidiary As OleDbParameter = _cmd2.Parameters.AddWithValue("CamRibbon", subsidaveal)
                    If cmb_country.Text = "India" Then
                        Dim stateid As OleDbParameter = _cmd2.Parameters.AddWithValue("StateID", cmb_state.ItemData(cmb_state.SelectedIndex))
                    Else
                        Dim stateid As OleDbParameter = _cmd2.Parameters.AddWithValue("StateID", 0)
                    End If
                    Dim strPathNew2 As String
                    Dim _cmd5 As OleDbCommand
                    ' The empty-string fallback keeps CountryID at position 14 when the country
                    ' lookup fails.
                    Try
                        Dim cunid As OleDbParameter = _cmd2.Parameters.AddWithValue("CamEo", cmb_country.ItemData(cmb_country.SelectedIndex))
                    Catch ex As Exception
                        Dim cunid As OleDbParameter = _cmd2.Parameters.AddWithValue("CamEo", "")
                    End Try
                    Dim prmListedCompany As OleDbParameter = _cmd2.Parameters.AddWithValue("IsHolding", cinNotLisCom)
                    Dim prmHolding As OleDbParameter = _cmd2.Parameters.AddWithValue("ConsolidatedList", pages)
                    Dim prmRelatedParty As OleDbParameter = _cmd2.Parameters.AddWithValue("CamYo", consol)
                    Dim prmSubCompany As OleDbParameter = _cmd2.Parameters.AddWithValue("SubsidiaryAvailable", cameo)
                    Dim prmNatureOfReport As OleDbParameter = _cmd2.Parameters.AddWithValue("NatureOfReportDesc", Trim(cmb_NatureOfReport.Text))
                    Dim prmIncomeStatement As OleDbParameter = _cmd2.Parameters.AddWithValue("TypeOfIncomeStatementDesc", Trim(cmb_TypeOfIncomeStatement.Text))
                    Dim prmBalanceSheet As OleDbParameter = _cmd2.Parameters.AddWithValue("TypeOfBalanceSheetDesc", Trim(cmb_TypeOfBalanceSheet.Text))
                    Dim prmCashFlow As OleDbParameter = _cmd2.Parameters.AddWithValue("TypeOfCashFlowDesc", Trim(cmb_TypeOfCashFlow.Text))
                    Dim prmCompanyPAN As OleDbParameter = _cmd2.Parameters.AddWithValue("CompanyPAN", Trim(txt_CompanyPAN.Text))
                    Dim prmYearOfOperation As OleDbParameter = _cmd2.Parameters.AddWithValue("Camcorder", IIf(Chk_YrOfOp.Checked, "True", "False"))

                    ' This insert reaches the store named by _secondaryKey and the id, unlike the
                    ' delete above.
                    _remoteServer.InitialiseConn(AppSettings.Connection, CStr(constr), pub_ConApp, 0)
                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, NonQuery(_cmd2), AppSettings.ConnectionStatus, pub_ExecuteScaler(_cmd2)) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim dres2 As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If

                    ' The first table of _dataSet only picks between two identical login inserts
                    ' through constr.
                    If _dataSet.Tables(0).Rows.Count > 0 Then
                        _cmd3.CommandText = "Insert into tbl_CompanyMas (Login,Password,CompanyName)" & _
                                     " Values (?,?,?)"
                        Dim prmLogin As OleDbParameter = _cmd3.Parameters.AddWithValue("Login", Trim(txt_Login.Text))
                        Dim prmPassword As OleDbParameter = _cmd3.Parameters.AddWithValue("Password", Trim(txt_Password.Text))
                        Dim prmCompanyName As OleDbParameter = _cmd3.Parameters.AddWithValue("CompanyName", Trim(txt_Name.Text))
                        _remoteServer.InitialiseConn(AppSettings.Connection, CStr(constr), pub_ConApp, 0)
                        If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, NonQuery(_cmd3), AppSettings.ConnectionStatus, pub_ExecuteScaler(_cmd3)) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim dres2 As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                        End If
                    Else
                        _cmd3.CommandText = "Insert into tbl_CompanyMas (Login,Password,CompanyName)" & _
                                     " Values (?,?,?)"
                        Dim prmLogin As OleDbParameter = _cmd3.Parameters.AddWithValue("Login", Trim(txt_Login.Text))
                        Dim prmPassword As OleDbParameter = _cmd3.Parameters.AddWithValue("Password", Trim(txt_Password.Text))
                        Dim prmCompanyName As OleDbParameter = _cmd3.Parameters.AddWithValue("CompanyName", Trim(txt_Name.Text))
                        _remoteServer.InitialiseConn(AppSettings.Connection, CStr(constr), pub_ConApp, 0)
                        If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, NonQuery(_cmd3), AppSettings.ConnectionStatus, pub_ExecuteScaler(_cmd3)) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                            result = True
                        Else
                            Dim dres2 As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                        End If
                    End If

                    ' With id 12 the final path ends "Data\BackupIni.mdb12; ", the same text the
                    ' primary save builds for that id.
                    strPath = pub_ConApp & "Data\BackupIni.mdb" & _accessDatabasePath
                    strPathNew2 = "" & strPath
                    _cmd5 = New OleDbCommand()
                    _cmd5.CommandText = "Insert into tbl_CompanyMas (Login,Password,CompanyName)" & _
                                 " Values (?,?,?)"
                    Dim prmLogin2 As OleDbParameter = _cmd5.Parameters.AddWithValue("Login", Trim(txt_Login.Text))
                    Dim prmPassword2 As OleDbParameter = _cmd5.Parameters.AddWithValue("Password", Trim(txt_Password.Text))
                    Dim prmCompanyName2 As OleDbParameter = _cmd5.Parameters.AddWithValue("CompanyName", Trim(txt_Name.Text))
                    _remoteServer.InitialiseConn(AppSettings.Connection, strPathNew2, pub_ConApp, 0)
                    ' A result of 1 with a blank status sets result True, whatever the earlier
                    ' inserts returned.
                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, NonQuery(_cmd5), AppSettings.ConnectionStatus, pub_ExecuteScaler(_cmd5)) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                        result = True
                    Else
                        Dim dres3 As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                Catch ex As Exception
                    ' After an exception result is False, even if an earlier insert in this call
                    ' had set it True.
                    result = False
                    Dim innerMsg As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.OkOnly)
                End Try

                ' The return is result as left by the inserts or the inner Catch.
                SaveCompanySecondary2 = result

            Catch ex As Exception
                ' Failures before the inner Try show their message here, and the function returns
                ' False.
                Dim msgResult As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            End Try
        End If
    End Function

End Class
