' Saves a company's setup from this form's controls through the remote server in two phases. The
' first phase runs only when a lookup for the display name and year succeeds: it runs the
' setup-company procedure on a connection named from the report key. The second phase points the
' shared Connection at the company-year setup database, saves the company details and flags, then
' saves login information twice. Both methods share form state: _accessDatabasePath is overwritten
' midway, Connection is re-initialised before every command, and result feeds the Boolean
' returned. SaveCompanyDetailsAlt repeats these steps but checks Mst_Company and takes the
' company-year folder name from _reportKeyTwo.
Imports System.Data.OleDb
Imports System.ComponentModel
Imports WebControl.WebControl
Imports Ionic.Zip
Imports System.Runtime.Serialization.Formatters.Binary
Imports Ionic
Imports ImportData
Partial Public Class Frm_CompanyMas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only if the lookup succeeds and some later save sets result to True. A failed
    ''' procedure call shows the ConnectionStatus error and the sequence moves on to the next call.
    ''' An exception ends the phase it happens in.
    ''' </summary>
    Private Function SaveCompanyDetails() As Boolean
        ' Starts as False, so a failed lookup or an exception before the inner block ends returns
        ' False.
        Dim ctp_return As Boolean
        ' Everything below runs only when CheckIfExists returns True for this query. The key has
        ' each single quote doubled so it stays inside the SQL literal, so A'B becomes A''B.
        ' CompanyName2 is appended without quotes as the YearID value.
        If _remoteServer.CheckIfExists(myDBPath, _46p("SELECT * from Mst_CompanySetup Where DisplayName='" & Replace(_reportKeyOne, "'", "''") & "' and YearID = " & CompanyName2 & " "), ConnectionStatus) Then
            Dim connectionString As String = ""
            Try
                Dim commandObj As OleDbCommand = New OleDbCommand
                ' First value of the shared path name, for example BSXBRL_ABC when _reportKeyOne
                ' is ABC. It names the connection built on the next line and the connection string
                ' used for EntryPoint_SetupCompany.
                _accessDatabasePath = "BSXBRL_" & _reportKeyOne
                ' The connection is registered under the name just stored, using a CGST.mdf path
                ' under the folder for CompanyName2 and a fixed path under C:\Brasatia. Its
                ' Boolean result is held in iresult, and the method carries on whatever that value
                ' is.
                Dim iresult As Boolean = ConClass.CreateAccessConnection(clsCommon.Location & "\" & CompanyName2 & "\CGST.mdf", "C:\Brasatia\CGST_MDF_dbo.CGST.mdf", "CGST", _accessDatabasePath)
                ' The connection string is looked up by the BSXBRL_ name and then converted on the
                ' next line. It must be built after the call above because it depends on the same
                ' name.
                connectionString = Get_ConnectionsString(myDBPath, _accessDatabasePath)
                Dim localConnStr As String = connectionToString(connectionString)
                ' The command is given its entry-point name first. The next two calls attach the
                ' form's dependency list and mark the command as a stored procedure.
                objComFun.Add_InputParameter(commandObj, "EntryPoint_SetupCompany")
                objComFun.SetCacheDependency(commandObj, DependancyList)
                objComFun.SetCommandType(commandObj, CommandType.StoredProcedure)
                ' The display name comes from the text box, not from _reportKeyOne, so the saved
                ' name can differ from the key the lookup used.
                Dim param As OleDbParameter = objComFun.Add_InputParameter(commandObj.Parameters, "@DisplayName", Get_InputValue(txt_displayname))
                Dim param1 As OleDbParameter = objComFun.Add_InputParameter(commandObj.Parameters, "@YearID", CompanyName2)
                ' Connection is a single shared object. It is pointed here at the BSXBRL_
                ' connection string before the command is sent.
                _remoteServer.InitialiseConn(Connection, localConnStr, myDBPath, Constant.BsxBUltimate)
                ' The command text and its serialised parameters are sent separately. ConvNull
                ' takes the reply together with the save mode and product constant, and its value
                ' is compared with ResponseCode._46f. That Boolean goes through CheckError. A
                ' False outcome only shows the error, and the company-details save below still
                ' runs.
                If CheckError(ConvNull(_remoteServer.ExecuteNonQueryNew(Connection, objComFun.GetCommandString(commandObj), ConnectionStatus, App.SessionState.SerializeParameters(commandObj)),
                          RemoteClass.ActionMode.Save, Constant.BsxBUltimate) = ResponseCode._46f) = False Then
                    Dim dResult As DialogResult = BrasaTiaECP.DisplayError(ConnectionStatus)
                End If
                ' Second value of the shared path name, for example C_5_ABC_E for year 5 and key
                ' ABC. The setup database path and the final login save both depend on this value,
                ' so it has to be set before them.
                _accessDatabasePath = "C_" & CompanyName2 & "_" & _reportKeyOne & "_E"
                ' With the example values this becomes
                ' Location\C_5_ABC_E\Setup\Mst_CompanySetup.mdf.
                Dim myDB As String = clsCommon.Location & "\" & _accessDatabasePath & "\Setup\Mst_CompanySetup.mdf"
                ' If connectionToString returns Nothing, the empty string is used, and the CStr
                ' calls below then pass an empty connection string.
                Dim myDBConnectionString As Object = If(connectionToString(myDB), "")
                Dim commandObj2 As OleDbCommand = New OleDbCommand
                Dim commandObj4 As OleDbCommand = New OleDbCommand
                ' Exceptions from here onward are shown by ShowErrorMessage. The outer Try then
                ' goes on to copy result into ctp_return, unlike a failure in the first phase.
                Try
                    Dim var_Yes As Integer
                    Dim var_listed As Integer
                    Dim var_sub2 As Integer
                    Dim var_Emp2 As Integer
                    ' Each Yes/No control is reduced to 1 or 0 for the procedure. The quoted
                    ' digits are converted implicitly to the Integer variables.
                    If rbn_holdingyes.Checked = True Then
                        var_Yes = "1"
                    Else
                        var_Yes = "0"
                    End If
                    If rbtn_SCyes.Checked = True Then
                        var_sub2 = "1"
                    Else
                        var_sub2 = "0"
                    End If

                    If rbtn_RPyes.Checked = True Then
                        var_Emp2 = "1"
                    Else
                        var_Emp2 = 0
                    End If
                    ' Only the exact combo text Yes gives 1. Any other text, including an empty
                    ' selection, gives 0.
                    If BrasaTiaECP.Convert2String(Get_InputValue(cmb_listedcom)) = "Yes" Then
                        var_listed = "1"
                    Else
                        var_listed = 0

                    End If
                    Dim var_sub As Integer
                    If che_SubsidiaryAvail.Checked = True Then
                        var_sub = "1"
                    Else
                        var_sub = "0"
                    End If
                    Dim var_comptype As Integer
                    ' Only the exact text Parent Company gives 1. Every other company type is sent
                    ' as 0 in @compwl.
                    If BrasaTiaECP.Convert2String(Get_InputValue(cmb_comptype)) = "Parent Company" Then
                        var_comptype = "1"
                    Else
                        var_comptype = 0
                    End If
                    objComFun.Add_InputParameter(commandObj2, "EntryPoint_Save_Comp_Info")
                    objComFun.SetCacheDependency(commandObj2, DependancyList)
                    objComFun.SetCommandType(commandObj2, CommandType.StoredProcedure)
                    Dim param2 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@name", Get_InputValue(txt_Name))
                    Dim param41 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@CIN", Get_InputValue(txt_CIN))
                    Dim param31 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@AddLine1", Get_InputValue(txt_AddLine1))
                    Dim param3111 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@AddLine2", Get_InputValue(txt_AddLine2))
                    Dim param3112 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@City", Get_InputValue(txt_City))
                    Dim param3113 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@District", Get_InputValue(txt_District))
                    Dim param43 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@state", Get_InputValue(cmb_state))
                    Dim param333 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@country", Get_InputValue(cmb_country))
                    Dim param342 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@pin", Get_InputValue(txt_PinCode))
                    Dim param49 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@compwl", var_comptype)
                    ' The nominal value is first read as text and then passed through
                    ' Convert2Decimal, so the parameter is sent as that method's decimal result
                    ' rather than raw text.
                    Dim param44 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@PrefNominal", BrasaTiaECP.Convert2Decimal(BrasaTiaECP.Convert2String(Get_InputValue(txt_PrefNominal))))
                    Dim param222 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@che_SubsidiaryAvail", var_sub)
                    ' The state ID is read from the item data at the selected index only when the
                    ' country text is exactly INDIA. Any other country sends "0", so @State_ID is
                    ' present on both paths.
                    If BrasaTiaECP.Convert2String(Get_InputValue(cmb_country)) = "INDIA" Then
                        Dim param3133 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@State_ID", Get_InputValue(cmb_state.ItemData(cmb_state.SelectedIndex)))
                    Else
                        Dim param31334 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@State_ID", "0")
                    End If
                    ' CDbl throws when the country's item data cannot be converted to a number.
                    ' The Catch then adds @Country_ID as an empty string, so the parameter is
                    ' still present and the save is not abandoned.
                    Try
                        Dim param3334 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@Country_ID", CDbl(Get_InputValue(cmb_country.ItemData(cmb_country.SelectedIndex))))
                    Catch ex As Exception
                        Dim param3334 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@Country_ID", "")
                    End Try
                    Dim param22 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@listed", var_listed)
                    Dim param2l As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@holding", var_Yes)
                    Dim param2m As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@rp", var_Emp2)
                    Dim param2n As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@scompany", var_sub2)
                    Dim param2o As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@NatureReport", Get_InputValue(cmb_NatureOfReport))
                    Dim param2p As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@TypeIncomeStatement", Get_InputValue(cmb_TypeOfIncomeStatement))
                    Dim param2q As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@TypeBalanceSheet", Get_InputValue(cmb_TypeOfBalanceSheet))
                    Dim param2r As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@TypeCashFlow", Get_InputValue(cmb_TypeOfCashFlow))
                    Dim param2s As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@CompPan", Get_InputValue(txt_CompanyPAN))
                    ' The checkbox state is turned into one of two labels, Reinitialize or No, by
                    ' Convert2Boolean before it is read as input.
                    Dim param2t As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@IsYrOfOp", Get_InputValue(BrasaTiaECP.Convert2Boolean(Chk_YrOfOp.Checked, "Reinitialize", "No")))
                    ' Connection is re-pointed from the BSXBRL_ database to the company-year setup
                    ' database before this command. Without this step the company details would go
                    ' to the connection set up for EntryPoint_SetupCompany.
                    _remoteServer.InitialiseConn(Connection, CStr(myDBConnectionString), myDBPath, Constant.BsxBUltimate)
                    ' Success sets the shared result to True. This method never sets result to
                    ' False, so the returned value reflects whatever result already held whenever
                    ' none of these calls succeeds.
                    If CheckError(ConvNull(_remoteServer.ExecuteNonQueryNew(Connection, objComFun.GetCommandString(commandObj2), ConnectionStatus, App.SessionState.SerializeParameters(commandObj2)),
                             RemoteClass.ActionMode.Save, Constant.BsxBUltimate) = ResponseCode._46f) = True Then
                        result = True
                    Else
                        Dim dResult As DialogResult = BrasaTiaECP.DisplayError(ConnectionStatus)
                    End If
                    ' The row count of the first table in _dataSet chooses the login procedure.
                    ' With one or more rows, EntryPoint_Save_Login_Info runs; with none,
                    ' EntryPoint_Login_Info_Without_Password_Insert runs. Both send the same
                    ' login, password and name. If _dataSet has no tables, the exception goes to
                    ' the inner Catch.
                    If _dataSet.Tables(0).Rows.Count > 0 Then
                        objComFun.Add_InputParameter(commandObj4, "EntryPoint_Save_Login_Info")
                        Dim param35 As OleDbParameter = objComFun.Add_InputParameter(commandObj4.Parameters, "@Login", Get_InputValue(txt_Login))
                        Dim param36 As OleDbParameter = objComFun.Add_InputParameter(commandObj4.Parameters, "@Password", Get_InputValue(txt_Password))
                        Dim param37 As OleDbParameter = objComFun.Add_InputParameter(commandObj4.Parameters, "@name", Get_InputValue(txt_Name))
                        ' Connection is initialised again with the same setup database string.
                        ' Each command here is followed by its own InitialiseConn call before it
                        ' is sent.
                        _remoteServer.InitialiseConn(Connection, CStr(myDBConnectionString), myDBPath, Constant.BsxBUltimate)
                        If CheckError(ConvNull(_remoteServer.ExecuteNonQueryNew(Connection, objComFun.GetCommandString(commandObj4), ConnectionStatus, App.SessionState.SerializeParameters(commandObj4)),
                              RemoteClass.ActionMode.Save, Constant.BsxBUltimate) = ResponseCode._46f) = True Then
                            result = True
                        Else
                            Dim dResult As DialogResult = BrasaTiaECP.DisplayError(ConnectionStatus)
                        End If
                    Else
                        ' This branch sends the same three values as the one above, so only the
                        ' procedure name differs between the two paths.
                        objComFun.Add_InputParameter(commandObj4, "EntryPoint_Login_Info_Without_Password_Insert")
                        Dim param35 As OleDbParameter = objComFun.Add_InputParameter(commandObj4.Parameters, "@Login", Get_InputValue(txt_Login))
                        Dim param36 As OleDbParameter = objComFun.Add_InputParameter(commandObj4.Parameters, "@Password", Get_InputValue(txt_Password))
                        Dim param37 As OleDbParameter = objComFun.Add_InputParameter(commandObj4.Parameters, "@name", Get_InputValue(txt_Name))
                        _remoteServer.InitialiseConn(Connection, CStr(myDBConnectionString), myDBPath, Constant.BsxBUltimate)
                        If CheckError(ConvNull(_remoteServer.ExecuteNonQueryNew(Connection, objComFun.GetCommandString(commandObj4), ConnectionStatus, App.SessionState.SerializeParameters(commandObj4)),
                              RemoteClass.ActionMode.Save, Constant.BsxBUltimate) = ResponseCode._46f) = True Then
                            result = True
                        Else
                            Dim dResult As DialogResult = BrasaTiaECP.DisplayError(ConnectionStatus)
                        End If

                    End If
                    ' This string is rebuilt from the second value of _accessDatabasePath, the
                    ' C_..._E name. The last login save therefore goes through a connection named
                    ' for the company and year, not the BSXBRL_ one.
                    connectionString = Get_ConnectionsString(myDBPath, _accessDatabasePath)
                    Dim connectionString2 As String = connectionToString(connectionString)
                    ' This command comes from CreateDatabaseCommand using the current path name,
                    ' rather than being created with New like the earlier commands.
                    Dim commandObj5 As OleDbCommand = objComFun.CreateDatabaseCommand(_accessDatabasePath)
                    objComFun.Add_InputParameter(commandObj5, "EntryPoint_Save_Login_Info")
                    Dim param35a As OleDbParameter = objComFun.Add_InputParameter(commandObj5.Parameters, "@Login", Get_InputValue(txt_Login))
                    Dim param36b As OleDbParameter = objComFun.Add_InputParameter(commandObj5.Parameters, "@Password", Get_InputValue(txt_Password))
                    Dim param37c As OleDbParameter = objComFun.Add_InputParameter(commandObj5.Parameters, "@name", Get_InputValue(txt_Name))
                    ' Connection moves a third time, now to the string built from the company-year
                    ' name, just before the last login save is sent.
                    _remoteServer.InitialiseConn(Connection, connectionString2, myDBPath, Constant.BsxBUltimate)
                    If CheckError(ConvNull(_remoteServer.ExecuteNonQueryNew(Connection, objComFun.GetCommandString(commandObj5), ConnectionStatus, App.SessionState.SerializeParameters(commandObj5)),
                              RemoteClass.ActionMode.Save, Constant.BsxBUltimate) = ResponseCode._46f) = True Then
                        result = True
                    Else
                        Dim dResult As DialogResult = BrasaTiaECP.DisplayError(ConnectionStatus)
                    End If

                Catch ex As Exception
                    ' The exception is shown and the method continues. Whatever result was set to
                    ' True before the exception is still returned.
                    ShowErrorMessage(ex)
                End Try
                ' Copies the shared result only after the inner block completes or its exception
                ' has been shown.
                ctp_return = result
            Catch ex As Exception
                ' An exception in the first phase, from the connection set-up or
                ' EntryPoint_SetupCompany, jumps past the line above, so False is returned.
                Dim reply As MsgBoxResult = MsgBox(GetExceptionString(ex), vbOKOnly)
            End Try
        End If
        ' False whenever the lookup fails or the first phase throws; otherwise the value of
        ' result.
        Return ctp_return
    End Function

    ''' <summary>
    ''' Same two-phase save, with two differences. The existence check reads Mst_Company using
    ''' _reportKeyTwo, and the company-year folder is named from _reportKeyTwo. The first phase
    ''' still uses the BSXBRL_ name built from _reportKeyOne.
    ''' </summary>
    Private Function SaveCompanyDetailsAlt() As Boolean
        Dim ctp_return As Boolean
        ' Doubles single quotes in _reportKeyTwo before placing it in the literal. The save runs
        ' only when CheckIfExists returns True.
        If _remoteServer.CheckIfExists(myDBPath, _46p("SELECT * from Mst_Company  Where DisplayName='" & Replace(_reportKeyTwo, "'", "''") & "' and YearID=" & CompanyName2 & " "), ConnectionStatus) Then
            Dim connectionString As String = ""
            Try
                Dim commandObj As OleDbCommand = New OleDbCommand
                ' Still built from _reportKeyOne, so both methods run EntryPoint_SetupCompany
                ' through the same connection name for a given first key.
                _accessDatabasePath = "BSXBRL_" & _reportKeyOne
                Dim iresult As Boolean = ConClass.CreateAccessConnection(clsCommon.Location & "\" & CompanyName2 & "\CGST.mdf", "C:\Brasatia\CGST_MDF_dbo.CGST.mdf", "CGST", _accessDatabasePath)
                connectionString = Get_ConnectionsString(myDBPath, _accessDatabasePath)
                Dim localConnStr As String = connectionToString(connectionString)
                objComFun.Add_InputParameter(commandObj, "EntryPoint_SetupCompany")
                objComFun.SetCacheDependency(commandObj, DependancyList)
                objComFun.SetCommandType(commandObj, CommandType.StoredProcedure)
                Dim param As OleDbParameter = objComFun.Add_InputParameter(commandObj.Parameters, "@DisplayName", Get_InputValue(txt_displayname))
                Dim param1 As OleDbParameter = objComFun.Add_InputParameter(commandObj.Parameters, "@YearID", CompanyName2)
                _remoteServer.InitialiseConn(Connection, localConnStr, myDBPath, Constant.BsxBUltimate)
                If CheckError(ConvNull(_remoteServer.ExecuteNonQueryNew(Connection, objComFun.GetCommandString(commandObj), ConnectionStatus, App.SessionState.SerializeParameters(commandObj)),
                          RemoteClass.ActionMode.Save, Constant.BsxBUltimate) = ResponseCode._46f) = False Then
                    Dim dResult As DialogResult = BrasaTiaECP.DisplayError(ConnectionStatus)
                End If
                ' Unlike the first method, the folder takes _reportKeyTwo. For year 5 and key XYZ
                ' this gives C_5_XYZ_E, and the setup database and final login save follow that
                ' folder.
                _accessDatabasePath = "C_" & CompanyName2 & "_" & _reportKeyTwo & "_E"
                Dim myDB As String = clsCommon.Location & "\" & _accessDatabasePath & "\Setup\Mst_CompanySetup.mdf"
                ' An empty string replaces Nothing here too, before the CStr calls that pass it to
                ' InitialiseConn.
                Dim myDBConnectionString As Object = If(connectionToString(myDB), "")
                Dim commandObj2 As OleDbCommand = New OleDbCommand
                Dim commandObj4 As OleDbCommand = New OleDbCommand
                Try
                    Dim var_Yes As Integer
                    Dim var_listed As Integer
                    Dim var_sub2 As Integer
                    Dim var_Emp2 As Integer
                    ' The flags are built the same way as in SaveCompanyDetails, so a change to
                    ' one mapping has to be made in both methods to keep the saved values the
                    ' same.
                    If rbn_holdingyes.Checked = True Then
                        var_Yes = "1"
                    Else
                        var_Yes = "0"
                    End If
                    If rbtn_SCyes.Checked = True Then
                        var_sub2 = "1"
                    Else
                        var_sub2 = "0"
                    End If

                    If rbtn_RPyes.Checked = True Then
                        var_Emp2 = "1"
                    Else
                        var_Emp2 = 0
                    End If
                    ' Exact text Yes gives 1; anything else gives 0.
                    If BrasaTiaECP.Convert2String(Get_InputValue(cmb_listedcom)) = "Yes" Then
                        var_listed = "1"
                    Else
                        var_listed = 0

                    End If
                    Dim var_sub As Integer
                    If che_SubsidiaryAvail.Checked = True Then
                        var_sub = "1"
                    Else
                        var_sub = "0"
                    End If
                    Dim var_comptype As Integer
                    If BrasaTiaECP.Convert2String(Get_InputValue(cmb_comptype)) = "Parent Company" Then
                        var_comptype = "1"
                    Else
                        var_comptype = 0
                    End If
                    objComFun.Add_InputParameter(commandObj2, "EntryPoint_Save_Comp_Info")
                    objComFun.SetCacheDependency(commandObj2, DependancyList)
                    objComFun.SetCommandType(commandObj2, CommandType.StoredProcedure)
                    Dim param2 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@name", Get_InputValue(txt_Name))
                    Dim param41 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@CIN", Get_InputValue(txt_CIN))
                    Dim param31 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@AddLine1", Get_InputValue(txt_AddLine1))
                    Dim param3111 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@AddLine2", Get_InputValue(txt_AddLine2))
                    Dim param3112 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@City", Get_InputValue(txt_City))
                    Dim param3113 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@District", Get_InputValue(txt_District))
                    Dim param43 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@state", Get_InputValue(cmb_state))
                    Dim param333 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@country", Get_InputValue(cmb_country))
                    Dim param342 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@pin", Get_InputValue(txt_PinCode))
                    Dim param49 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@compwl", var_comptype)
                    Dim param44 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@PrefNominal", BrasaTiaECP.Convert2Decimal(BrasaTiaECP.Convert2String(Get_InputValue(txt_PrefNominal))))
                    Dim param222 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@che_SubsidiaryAvail", var_sub)
                    ' @State_ID comes from the state item data only for the exact country text
                    ' INDIA; otherwise "0".
                    If BrasaTiaECP.Convert2String(Get_InputValue(cmb_country)) = "INDIA" Then
                        Dim param3133 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@State_ID", Get_InputValue(cmb_state.ItemData(cmb_state.SelectedIndex)))
                    Else
                        Dim param31334 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@State_ID", "0")
                    End If
                    ' If the country item data cannot be converted by CDbl, an empty @Country_ID
                    ' is added instead.
                    Try
                        Dim param3334 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@Country_ID", CDbl(Get_InputValue(cmb_country.ItemData(cmb_country.SelectedIndex))))
                    Catch ex As Exception
                        Dim param3334 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@Country_ID", "")
                    End Try
                    Dim param22 As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@listed", var_listed)
                    Dim param2l As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@holding", var_Yes)
                    Dim param2m As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@rp", var_Emp2)
                    Dim param2n As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@scompany", var_sub2)
                    Dim param2o As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@NatureReport", Get_InputValue(cmb_NatureOfReport))
                    Dim param2p As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@TypeIncomeStatement", Get_InputValue(cmb_TypeOfIncomeStatement))
                    Dim param2q As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@TypeBalanceSheet", Get_InputValue(cmb_TypeOfBalanceSheet))
                    Dim param2r As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@TypeCashFlow", Get_InputValue(cmb_TypeOfCashFlow))
                    Dim param2s As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@CompPan", Get_InputValue(txt_CompanyPAN))
                    Dim param2t As OleDbParameter = objComFun.Add_InputParameter(commandObj2.Parameters, "@IsYrOfOp", Get_InputValue(BrasaTiaECP.Convert2Boolean(Chk_YrOfOp.Checked, "Reinitialize", "No")))
                    ' Connection is moved to the C_..._E setup database before the company details
                    ' are sent.
                    _remoteServer.InitialiseConn(Connection, CStr(myDBConnectionString), myDBPath, Constant.BsxBUltimate)
                    If CheckError(ConvNull(_remoteServer.ExecuteNonQueryNew(Connection, objComFun.GetCommandString(commandObj2), ConnectionStatus, App.SessionState.SerializeParameters(commandObj2)),
                             RemoteClass.ActionMode.Save, Constant.BsxBUltimate) = ResponseCode._46f) = True Then
                        result = True
                    Else
                        Dim dResult As DialogResult = BrasaTiaECP.DisplayError(ConnectionStatus)
                    End If
                    ' Tables(0) of _dataSet must exist. Its row count decides between the
                    ' login-save procedure and the insert-without-password procedure.
                    If _dataSet.Tables(0).Rows.Count > 0 Then
                        objComFun.Add_InputParameter(commandObj4, "EntryPoint_Save_Login_Info")
                        Dim param35 As OleDbParameter = objComFun.Add_InputParameter(commandObj4.Parameters, "@Login", Get_InputValue(txt_Login))
                        Dim param36 As OleDbParameter = objComFun.Add_InputParameter(commandObj4.Parameters, "@Password", Get_InputValue(txt_Password))
                        Dim param37 As OleDbParameter = objComFun.Add_InputParameter(commandObj4.Parameters, "@name", Get_InputValue(txt_Name))
                        _remoteServer.InitialiseConn(Connection, CStr(myDBConnectionString), myDBPath, Constant.BsxBUltimate)
                        If CheckError(ConvNull(_remoteServer.ExecuteNonQueryNew(Connection, objComFun.GetCommandString(commandObj4), ConnectionStatus, App.SessionState.SerializeParameters(commandObj4)),
                             RemoteClass.ActionMode.Save, Constant.BsxBUltimate) = ResponseCode._46f) = True Then
                            result = True
                        Else
                            Dim dResult As DialogResult = BrasaTiaECP.DisplayError(ConnectionStatus)
                        End If
                    Else
                        objComFun.Add_InputParameter(commandObj4, "EntryPoint_Login_Info_Without_Password_Insert")
                        Dim param35 As OleDbParameter = objComFun.Add_InputParameter(commandObj4.Parameters, "@Login", Get_InputValue(txt_Login))
                        Dim param36 As OleDbParameter = objComFun.Add_InputParameter(commandObj4.Parameters, "@Password", Get_InputValue(txt_Password))
                        Dim param37 As OleDbParameter = objComFun.Add_InputParameter(commandObj4.Parameters, "@name", Get_InputValue(txt_Name))
                        _remoteServer.InitialiseConn(Connection, CStr(myDBConnectionString), myDBPath, Constant.BsxBUltimate)
                        If CheckError(ConvNull(_remoteServer.ExecuteNonQueryNew(Connection, objComFun.GetCommandString(commandObj4), ConnectionStatus, App.SessionState.SerializeParameters(commandObj4)),
                             RemoteClass.ActionMode.Save, Constant.BsxBUltimate) = ResponseCode._46f) = True Then
                            result = True
                        Else
                            Dim dResult As DialogResult = BrasaTiaECP.DisplayError(ConnectionStatus)
                        End If

                    End If
                    ' Rebuilt from the C_..._E name that came from _reportKeyTwo, so the final
                    ' login save goes through that connection.
                    connectionString = Get_ConnectionsString(myDBPath, _accessDatabasePath)
                    Dim connectionString2 As String = connectionToString(connectionString)
                    Dim commandObj5 As OleDbCommand = objComFun.CreateDatabaseCommand(_accessDatabasePath)
                    objComFun.Add_InputParameter(commandObj5, "EntryPoint_Save_Login_Info")
                    Dim param35a As OleDbParameter = objComFun.Add_InputParameter(commandObj5.Parameters, "@Login", Get_InputValue(txt_Login))
                    Dim param36b As OleDbParameter = objComFun.Add_InputParameter(commandObj5.Parameters, "@Password", Get_InputValue(txt_Password))
                    Dim param37c As OleDbParameter = objComFun.Add_InputParameter(commandObj5.Parameters, "@name", Get_InputValue(txt_Name))
                    ' Connection is re-initialised with the company-year string just before the
                    ' final login command.
                    _remoteServer.InitialiseConn(Connection, connectionString2, myDBPath, Constant.BsxBUltimate)
                    If CheckError(ConvNull(_remoteServer.ExecuteNonQueryNew(Connection, objComFun.GetCommandString(commandObj5), ConnectionStatus, App.SessionState.SerializeParameters(commandObj5)),
                             RemoteClass.ActionMode.Save, Constant.BsxBUltimate) = ResponseCode._46f) = True Then
                        result = True
                    Else
                        Dim dResult As DialogResult = BrasaTiaECP.DisplayError(ConnectionStatus)
                    End If

                Catch ex As Exception
                    ' The error is shown and result keeps any True set earlier in this block.
                    ShowErrorMessage(ex)
                End Try
                ' Reached after the inner block, including after its Catch, so earlier successes
                ' are still reported.
                ctp_return = result
            Catch ex As Exception
                ' A first-phase exception skips the copy above, leaving False.
                Dim reply As MsgBoxResult = MsgBox(GetExceptionString(ex), vbOKOnly)
            End Try
        End If
        ' False unless the lookup succeeded and the first phase completed; otherwise the shared
        ' result.
        Return ctp_return
    End Function
End Class
