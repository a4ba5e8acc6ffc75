Imports System.Data.OleDb
Partial Public Class Frm_CompanyMas
    Inherits Form

    ''' <summary>
    ''' Saves the company form in five ordered steps and returns True only if every command that
    ''' sets result succeeds. The steps are: check that the company store exists, run a command
    ''' against a fixed database, write the company details, write the login record, then write the
    ''' same login record to a second database. When CheckIfExists fails, or the outer Catch handles
    ''' an error, no Return runs, so the Function returns Boolean's default, False.
    ''' </summary>
    Private Function SaveCompanyPrimary() As Boolean
        ' The existence check targets a path rooted at _companyKeyPrimary, with CompanyName2
        ' between two resolved strings. The same trailing string (45517) later ends the
        ' per-company file name, so both must stay in step.
        If _remoteServer.CheckIfExists(AppHelpers.AppPaths2.GetPath(), _companyKeyPrimary & AppHelpers.ManifestDataHolder.GetString2(98329) & AppHelpers.AppSettings.CompanyName2 & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppSettings.ConnectionStatus) Then
            ' DbString is declared outside the Try so it can be rebuilt later, after
            ' _accessDatabasePath has been pointed at the per-company file.
            Dim DbString As String = ""
            Try
                Dim Holdingavailable As Integer
                Dim nodalAvailable As Integer
                Dim statusAvailable As Integer
                Dim Prefferedstockholdres As Integer
                Dim Cmd As OleDbCommand = New OleDbCommand()
                ' _accessDatabasePath is a class field, and this method rewrites it twice. Here it
                ' names the fixed database used by the first command. Later, that value is
                ' replaced, so any code reading the field after this method sees the per-company
                ' value.
                _accessDatabasePath = AppHelpers.ManifestDataHolder.GetString2(101799)
                ' CreateAccessConnection receives the same folder (GetPath plus the 101818 string)
                ' and file that DbString is built from on the next line. The connection prepared
                ' here and the string handed to InitialiseConn therefore refer to one file.
                Dim blnVal As Boolean = ConClass.CreateAccessConnection(AppHelpers.AppPaths2.GetPath() & AppHelpers.ManifestDataHolder.GetString2(101818), AppHelpers.ManifestDataHolder.GetString2(92299), AppHelpers.ManifestDataHolder.GetString2(92310), _accessDatabasePath)
                DbString = AppHelpers.AppPaths2.GetPath() & AppHelpers.ManifestDataHolder.GetString2(101818) & _accessDatabasePath
                Dim subsidiaryavailable As Integer
                Dim yrofope As Integer
                ' Servername is the first command's connection string: the 57823 prefix followed
                ' by the full file path. The same prefix is reused for Conname and
                ' vaultConnection, so all three connections differ only in the file they point at.
                Dim Servername As String = AppHelpers.ManifestDataHolder.GetString2(57823) & DbString
                Cmd.CommandText = AppHelpers.ManifestDataHolder.GetString2(113755)
                Cmd.CommandTimeout = AppHelpers.EnumLookup.GetInt(96576)
                Cmd.CommandType = CType(AppHelpers.EnumLookup.GetInt(96580), CommandType)
                ' OleDb binds parameters by position, not by name, so these two AddWithValue calls
                ' must stay in the order the command text expects: display name first, then
                ' CompanyName2.
                Dim Outparam As OleDbParameter = Cmd.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(100640), AppHelpers.StringConverter2.AsString(txt_displayname.Text))
                Dim Prm1OrgID As OleDbParameter = Cmd.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(109059), AppHelpers.AppSettings.CompanyName2)
                ' InitialiseConn must run before each ExecuteNonQueryNew, because every call
                ' re-targets the shared AppSettings.Connection. Without it, the command would run
                ' against whichever database the previous step left open.
                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, Servername, AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(96584))
                ' In VB, = binds tighter than And, so this reads as (return value = expected) And
                ' (ConnectionStatus empty). Success needs both. On failure the status text is
                ' shown, but result is not touched and execution continues to the details write.
                If Not CBool(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(Cmd), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetState(Cmd)) = AppHelpers.EnumLookup.GetInt(96588) And AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus) = "") Then
                    Dim dlgResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                End If

                ' From here on, _accessDatabasePath is the per-company file: a resolved prefix,
                ' CompanyName2, and the same suffix used in the existence check. Both Conname and
                ' the final DbString depend on this value, so it must be assigned before either is
                ' built.
                _accessDatabasePath = AppHelpers.ManifestDataHolder.GetString2(90135) & AppHelpers.AppSettings.CompanyName2 & AppHelpers.ManifestDataHolder.GetString2(45517)
                Dim Dirpath As String = _companyKeyPrimary & AppHelpers.ManifestDataHolder.GetString2(3019) & _accessDatabasePath
                ' Conname combines the shared prefix with a path under _companyKeyPrimary. Because
                ' & always yields a String, the If operator returns the concatenation, and CStr
                ' recovers it unchanged at each InitialiseConn call.
                Dim Conname As Object = If(AppHelpers.ManifestDataHolder.GetString2(57823) & Dirpath, "")

                ' CmdDet carries the company details and CmdAcc the login record. Both go to the
                ' Conname database, while CmdVault, created later, goes to the database under
                ' GetPath.
                Dim CmdDet As OleDbCommand = New OleDbCommand()
                Dim CmdAcc As OleDbCommand = New OleDbCommand()
                Try
                    ' Each Yes/No control is mapped to an integer code read through EnumLookup.
                    ' The stored values therefore come from that table, not from the Boolean
                    ' itself, and a change to a code must be made in the lookup, not here.
                    If rbn_holdingyes.Checked Then
                        Holdingavailable = AppHelpers.EnumLookup.GetInt(96604)
                    Else
                        Holdingavailable = AppHelpers.EnumLookup.GetInt(96608)
                    End If

                    If rbtn_SCyes.Checked Then
                        statusAvailable = AppHelpers.EnumLookup.GetInt(96612)
                    Else
                        statusAvailable = AppHelpers.EnumLookup.GetInt(96616)
                    End If

                    If rbtn_RPyes.Checked Then
                        nodalAvailable = AppHelpers.EnumLookup.GetInt(96620)
                    Else
                        nodalAvailable = AppHelpers.EnumLookup.GetInt(96624)
                    End If
                    ' The listed-company flag depends on an exact string match between the combo
                    ' value and a resolved string. Any other selection, including none, takes the
                    ' Else code.
                    If AppHelpers.ComboSelection.GetValue(cmb_listedcom) = AppHelpers.ManifestDataHolder.GetString2(108167) Then
                        Prefferedstockholdres = AppHelpers.EnumLookup.GetInt(96632)
                    Else
                        Prefferedstockholdres = AppHelpers.EnumLookup.GetInt(96636)
                    End If
                    If che_SubsidiaryAvail.Checked Then
                        subsidiaryavailable = AppHelpers.EnumLookup.GetInt(96640)
                    Else
                        subsidiaryavailable = AppHelpers.EnumLookup.GetInt(96644)
                    End If
                    ' yrofope is chosen from the company-type combo, not from Chk_YrOfOp. It is
                    ' bound as the parameter named Prm10Status, while the checkbox feeds
                    ' Prm15yOfOp further down.
                    If AppHelpers.ComboSelection.GetValue(cmb_comptype) = AppHelpers.ManifestDataHolder.GetString2(106854) Then
                        yrofope = AppHelpers.EnumLookup.GetInt(96652)
                    Else
                        yrofope = AppHelpers.EnumLookup.GetInt(96656)
                    End If

                    CmdDet.CommandText = AppHelpers.ManifestDataHolder.GetString2(113909)
                    CmdDet.CommandTimeout = AppHelpers.EnumLookup.GetInt(96660)
                    CmdDet.CommandType = CType(AppHelpers.EnumLookup.GetInt(96664), CommandType)
                    ' The parameters are bound in the order of these AddWithValue calls, not in
                    ' the order of the numbers in the variable names. Prm14ComPAN and Prm15yOfOp
                    ' are added last, after Prm23TypeOFCash. Reordering these lines changes which
                    ' column each value lands in.
                    Dim Prm1Nam As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(100640), AppHelpers.StringConverter2.AsString(txt_Name.Text))
                    Dim Prm2CIN As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(110875), AppHelpers.StringConverter2.AsString(txt_CIN.Text))
                    Dim Prm3AddLine1 As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93423), AppHelpers.StringConverter2.AsString(txt_AddLine1.Text))
                    Dim Prm4AddLine2 As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93442), AppHelpers.StringConverter2.AsString(txt_AddLine2.Text))
                    Dim Prm5City As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93476), AppHelpers.StringConverter2.AsString(txt_City.Text))
                    Dim Prm6AddLine3 As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(100665), AppHelpers.StringConverter2.AsString(txt_District.Text))
                    ' The state and country are each sent twice: first as the visible combo text
                    ' here and on the next line, then as the combo's ItemData value through the
                    ' 93658 and 93706 parameters below.
                    Dim Prm7State As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93487), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetValue(cmb_state)))
                    Dim Prm8Country As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93527), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetValue(cmb_country)))
                    Dim Prm9Pin As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(100684), AppHelpers.StringConverter2.AsString(txt_PinCode.Text))
                    Dim Prm10Status As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(100708), yrofope)
                    ' The preferred-nominal text is passed through NumberConverter.Format before
                    ' binding, so the stored value is that formatted form and not the raw text box
                    ' contents.
                    Dim Prm11PrefferedReturn As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(110884), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(txt_PrefNominal.Text)))
                    Dim Prm12subsidiaryavailable As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(110915), subsidiaryavailable)
                    ' The numeric state value is read from cmb_state's ItemData only when the
                    ' country matches one resolved string. Any other country gets a fixed integer
                    ' from EnumLookup instead. Both branches add exactly one parameter under the
                    ' same name, so the positional order stays intact.
                    If AppHelpers.ComboSelection.GetValue(cmb_country) = AppHelpers.ManifestDataHolder.GetString2(93647) Then
                        Dim Prm12State As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93658), AppHelpers.IndexedItemReader.GetItem(cmb_state.ItemData, AppHelpers.ComboSelectedIndexReader.GetIndex(cmb_state)))
                    Else
                        Dim Prm12State As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93658), AppHelpers.EnumLookup.GetInt(96672))
                    End If
                    ' GetItem is evaluated before AddWithValue runs, so if reading the country's
                    ' ItemData throws, nothing has been added yet. The Catch then adds the same
                    ' parameter with an empty string, and the parameter count stays the same.
                    Try
                        Dim Prm13Country As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93706), AppHelpers.IndexedItemReader.GetItem(cmb_country.ItemData, AppHelpers.ComboSelectedIndexReader.GetIndex(cmb_country)))
                    Catch ex As Exception
                        Dim Prm13Country As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93706), "")
                    End Try

                    Dim Prm16Listed As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(110948), Prefferedstockholdres)
                    Dim Prm17Holding As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(110977), Holdingavailable)
                    Dim Prm18Nodal As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111008), nodalAvailable)
                    Dim Prm19Status As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111035), statusAvailable)
                    Dim Prm20NatureofRecpt As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111072), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetValue(cmb_NatureOfReport)))
                    Dim Prm21TypeOFIncome As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111103), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetValue(cmb_TypeOfIncomeStatement)))
                    Dim Prm22TypeOFBalanceSheet As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111148), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetValue(cmb_TypeOfBalanceSheet)))
                    Dim Prm23TypeOFCash As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111187), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetValue(cmb_TypeOfCashFlow)))
                    Dim Prm14ComPAN As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111218), AppHelpers.StringConverter2.AsString(txt_CompanyPAN.Text))
                    ' IIf evaluates both resolved strings and returns an Object. The checkbox
                    ' state decides which of the two strings is stored.
                    Dim Prm15yOfOp As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111241), IIf(Chk_YrOfOp.Checked, AppHelpers.ManifestDataHolder.GetString2(12221), AppHelpers.ManifestDataHolder.GetString2(45514)))

                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(Conname), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(96676))
                    ' This is the first assignment to result in this method. On success it takes
                    ' the EnumLookup value compared with zero. On failure it becomes False and the
                    ' ConnectionStatus text is shown, and the later AndAlso steps cannot turn it
                    ' back to True.
                    If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(CmdDet), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetState(CmdDet)) = AppHelpers.EnumLookup.GetInt(96680) And AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                        result = AppHelpers.EnumLookup.GetInt(96696) <> 0
                    Else
                        result = False
                        Dim dlgResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If
                    ' The login command text is chosen by whether the _dataSet table selected by a
                    ' lookup index has more rows than a lookup threshold. The table must already
                    ' be filled before this method runs. Both branches bind the same three values
                    ' in the same order: login, password, name.
                    If _dataSet.Tables(AppHelpers.EnumLookup.GetInt(96700)).Rows.Count > AppHelpers.EnumLookup.GetInt(96704) Then
                        CmdAcc.CommandText = AppHelpers.ManifestDataHolder.GetString2(115125)
                        Dim parm3 As OleDbParameter = CmdAcc.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111624), AppHelpers.StringConverter2.AsString(txt_Login.Text))
                        Dim parm4 As OleDbParameter = CmdAcc.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111643), AppHelpers.StringConverter2.AsString(txt_Password.Text))
                        Dim parm2 As OleDbParameter = CmdAcc.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111670), AppHelpers.StringConverter2.AsString(txt_Name.Text))

                        ' This re-initialises the connection to the same Conname database used for
                        ' the details write, with its own lookup key for the last argument.
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(Conname), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(96708))
                        If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(CmdAcc), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetState(CmdAcc)) = AppHelpers.EnumLookup.GetInt(96712) And AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                            ' AndAlso keeps result False once any earlier step has failed. For
                            ' example, if the details write failed, result stays False here even
                            ' when this command succeeds.
                            result = result AndAlso AppHelpers.EnumLookup.GetInt(96728) <> 0
                        Else
                            result = False
                            Dim dlgResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    Else
                        ' This branch is taken when the row count is at or below the threshold. It
                        ' uses the 111330 command text instead of 115125, with identical
                        ' parameters.
                        CmdAcc.CommandText = AppHelpers.ManifestDataHolder.GetString2(111330)
                        Dim parm3 As OleDbParameter = CmdAcc.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111624), AppHelpers.StringConverter2.AsString(txt_Login.Text))
                        Dim parm4 As OleDbParameter = CmdAcc.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111643), AppHelpers.StringConverter2.AsString(txt_Password.Text))
                        Dim parm2 As OleDbParameter = CmdAcc.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111670), AppHelpers.StringConverter2.AsString(txt_Name.Text))
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(Conname), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(96732))
                        If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(CmdAcc), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetState(CmdAcc)) = AppHelpers.EnumLookup.GetInt(96736) And AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                            result = result AndAlso AppHelpers.EnumLookup.GetInt(96752) <> 0
                        Else
                            result = False
                            Dim dlgResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    End If

                    ' DbString is rebuilt with the per-company _accessDatabasePath assigned above.
                    ' The vault write therefore targets GetPath plus that per-company file, not
                    ' the fixed file used by the first command.
                    DbString = AppHelpers.AppPaths2.GetPath() & AppHelpers.ManifestDataHolder.GetString2(101818) & _accessDatabasePath
                    Dim vaultConnection As String = AppHelpers.ManifestDataHolder.GetString2(57823) & DbString
                    Dim CmdVault As OleDbCommand = New OleDbCommand()
                    ' CmdVault reuses command text 115125 and the same three login parameters.
                    ' This writes the login record a second time, into the GetPath-side database.
                    CmdVault.CommandText = AppHelpers.ManifestDataHolder.GetString2(115125)
                    Dim vaultLogin As OleDbParameter = CmdVault.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111624), AppHelpers.StringConverter2.AsString(txt_Login.Text))
                    Dim vaultPassword As OleDbParameter = CmdVault.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111643), AppHelpers.StringConverter2.AsString(txt_Password.Text))
                    Dim vaultName As OleDbParameter = CmdVault.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111670), AppHelpers.StringConverter2.AsString(txt_Name.Text))
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, vaultConnection, AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(96756))
                    If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(CmdVault), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetState(CmdVault)) = AppHelpers.EnumLookup.GetInt(96760) And AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                        ' A failure here also forces the method's result to False, even if both
                        ' Conname writes succeeded.
                        result = result AndAlso AppHelpers.EnumLookup.GetInt(96776) <> 0
                    Else
                        result = False
                        Dim dlgResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If
                Catch ex As Exception
                    result = False
                    Throw
                End Try
                ' This is reached only when no exception occurred, and returns the AND of the
                ' details, login and vault steps. The first command at the top does not contribute
                ' to it.
                Return result
            Catch ex As Exception
                ' The message box style is cast from an EnumLookup integer. After the message is
                ' shown, the Function returns False by default.
                Dim msgResult As MsgBoxResult = MsgBox(ex.Message, CType(AppHelpers.EnumLookup.GetInt(96780), MsgBoxStyle))
            End Try

        End If
    End Function

    ''' <summary>
    ''' Mirrors SaveCompanyPrimary step for step. The differences are that every path is rooted at
    ''' _companyKeySecondary instead of _companyKeyPrimary, and each EnumLookup call uses its own
    ''' key, so the integer codes are read independently of the primary method. A change to the flow
    ''' or parameter order in one method must be copied to the other.
    ''' </summary>
    Private Function SaveCompanySecondary() As Boolean
        ' The existence check uses the secondary root with the same CompanyName2 and resolved
        ' strings as the primary check. A company can therefore pass one check and fail the other,
        ' in which case only one of the two saves writes anything.
        If _remoteServer.CheckIfExists(AppHelpers.AppPaths2.GetPath(), _companyKeySecondary & AppHelpers.ManifestDataHolder.GetString2(98329) & AppHelpers.AppSettings.CompanyName2 & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppSettings.ConnectionStatus) Then
            Dim DbString As String = ""
            Try
                Dim Holdingavailable As Integer
                Dim nodalAvailable As Integer
                Dim statusAvailable As Integer
                Dim Prefferedstockholdres As Integer
                Dim Cmd As OleDbCommand = New OleDbCommand()
                ' This sets the shared _accessDatabasePath field to the fixed file again. If this
                ' method runs after SaveCompanyPrimary, it overwrites the per-company value that
                ' method left behind before reassigning it at the next stage.
                _accessDatabasePath = AppHelpers.ManifestDataHolder.GetString2(101799)
                Dim blnVal As Boolean = ConClass.CreateAccessConnection(AppHelpers.AppPaths2.GetPath() & AppHelpers.ManifestDataHolder.GetString2(101818), AppHelpers.ManifestDataHolder.GetString2(92299), AppHelpers.ManifestDataHolder.GetString2(92310), _accessDatabasePath)
                DbString = AppHelpers.AppPaths2.GetPath() & AppHelpers.ManifestDataHolder.GetString2(101818) & _accessDatabasePath
                Dim subsidiaryavailable As Integer
                Dim yrofope As Integer
                Dim Servername As String = AppHelpers.ManifestDataHolder.GetString2(57823) & DbString
                ' This is the same first command as in the primary save: the display name and
                ' CompanyName2, bound by position, against the fixed database under GetPath.
                Cmd.CommandText = AppHelpers.ManifestDataHolder.GetString2(113755)
                Cmd.CommandTimeout = AppHelpers.EnumLookup.GetInt(96784)
                Cmd.CommandType = CType(AppHelpers.EnumLookup.GetInt(96788), CommandType)
                Dim Outparam As OleDbParameter = Cmd.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(100640), AppHelpers.StringConverter2.AsString(txt_displayname.Text))
                Dim Prm1OrgID As OleDbParameter = Cmd.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(109059), AppHelpers.AppSettings.CompanyName2)
                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, Servername, AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(96792))
                ' As in the primary save, a failure here only shows ConnectionStatus. result is
                ' first assigned after the details write, so this step cannot make the method
                ' return False.
                If Not CBool(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(Cmd), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetState(Cmd)) = AppHelpers.EnumLookup.GetInt(96796) And AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus) = "") Then
                    Dim dlgResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                End If

                ' The per-company file name is built exactly as in the primary save. Only Dirpath
                ' on the next line uses the secondary root, so the vault write at the end goes to
                ' the same GetPath-side file both methods use.
                _accessDatabasePath = AppHelpers.ManifestDataHolder.GetString2(90135) & AppHelpers.AppSettings.CompanyName2 & AppHelpers.ManifestDataHolder.GetString2(45517)
                Dim Dirpath As String = _companyKeySecondary & AppHelpers.ManifestDataHolder.GetString2(3019) & _accessDatabasePath
                Dim Conname As Object = If(AppHelpers.ManifestDataHolder.GetString2(57823) & Dirpath, "")

                Dim CmdDet As OleDbCommand = New OleDbCommand()
                Dim CmdAcc As OleDbCommand = New OleDbCommand()
                Try
                    ' The flag codes are read through EnumLookup keys separate from the primary
                    ' method's keys. The two saves can store different codes for the same control
                    ' state if those lookup entries differ.
                    If rbn_holdingyes.Checked Then
                        Holdingavailable = AppHelpers.EnumLookup.GetInt(96812)
                    Else
                        Holdingavailable = AppHelpers.EnumLookup.GetInt(96816)
                    End If

                    If rbtn_SCyes.Checked Then
                        statusAvailable = AppHelpers.EnumLookup.GetInt(96820)
                    Else
                        statusAvailable = AppHelpers.EnumLookup.GetInt(96824)
                    End If

                    If rbtn_RPyes.Checked Then
                        nodalAvailable = AppHelpers.EnumLookup.GetInt(96828)
                    Else
                        nodalAvailable = AppHelpers.EnumLookup.GetInt(96832)
                    End If
                    If AppHelpers.ComboSelection.GetValue(cmb_listedcom) = AppHelpers.ManifestDataHolder.GetString2(108167) Then
                        Prefferedstockholdres = AppHelpers.EnumLookup.GetInt(96840)
                    Else
                        Prefferedstockholdres = AppHelpers.EnumLookup.GetInt(96844)
                    End If
                    If che_SubsidiaryAvail.Checked Then
                        subsidiaryavailable = AppHelpers.EnumLookup.GetInt(96848)
                    Else
                        subsidiaryavailable = AppHelpers.EnumLookup.GetInt(96852)
                    End If
                    ' As in the primary save, yrofope follows the company-type combo and is bound
                    ' as Prm10Status. Chk_YrOfOp is bound separately as Prm15yOfOp.
                    If AppHelpers.ComboSelection.GetValue(cmb_comptype) = AppHelpers.ManifestDataHolder.GetString2(106854) Then
                        yrofope = AppHelpers.EnumLookup.GetInt(96860)
                    Else
                        yrofope = AppHelpers.EnumLookup.GetInt(96864)
                    End If

                    CmdDet.CommandText = AppHelpers.ManifestDataHolder.GetString2(113909)
                    CmdDet.CommandTimeout = AppHelpers.EnumLookup.GetInt(96868)
                    CmdDet.CommandType = CType(AppHelpers.EnumLookup.GetInt(96872), CommandType)
                    ' The positional order matches the primary CmdDet exactly, including
                    ' Prm14ComPAN and Prm15yOfOp coming last. Both methods share command text
                    ' 113909, so they must stay aligned with it.
                    Dim Prm1Nam As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(100640), AppHelpers.StringConverter2.AsString(txt_Name.Text))
                    Dim Prm2CIN As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(110875), AppHelpers.StringConverter2.AsString(txt_CIN.Text))
                    Dim Prm3AddLine1 As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93423), AppHelpers.StringConverter2.AsString(txt_AddLine1.Text))
                    Dim Prm4AddLine2 As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93442), AppHelpers.StringConverter2.AsString(txt_AddLine2.Text))
                    Dim Prm5City As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93476), AppHelpers.StringConverter2.AsString(txt_City.Text))
                    Dim Prm6AddLine3 As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(100665), AppHelpers.StringConverter2.AsString(txt_District.Text))
                    Dim Prm7State As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93487), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetValue(cmb_state)))
                    Dim Prm8Country As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93527), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetValue(cmb_country)))
                    Dim Prm9Pin As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(100684), AppHelpers.StringConverter2.AsString(txt_PinCode.Text))
                    Dim Prm10Status As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(100708), yrofope)
                    Dim Prm11PrefferedReturn As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(110884), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(txt_PrefNominal.Text)))
                    Dim Prm12subsidiaryavailable As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(110915), subsidiaryavailable)
                    ' The state fallback integer comes from the 96880 key, not the 96672 key used
                    ' by the primary method. The parameter is still added exactly once on either
                    ' branch.
                    If AppHelpers.ComboSelection.GetValue(cmb_country) = AppHelpers.ManifestDataHolder.GetString2(93647) Then
                        Dim Prm12State As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93658), AppHelpers.IndexedItemReader.GetItem(cmb_state.ItemData, AppHelpers.ComboSelectedIndexReader.GetIndex(cmb_state)))
                    Else
                        Dim Prm12State As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93658), AppHelpers.EnumLookup.GetInt(96880))
                    End If
                    ' An exception while reading the country's ItemData is absorbed here and
                    ' replaced with an empty string. It does not reach the inner Catch, so the
                    ' save continues.
                    Try
                        Dim Prm13Country As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93706), AppHelpers.IndexedItemReader.GetItem(cmb_country.ItemData, AppHelpers.ComboSelectedIndexReader.GetIndex(cmb_country)))
                    Catch ex As Exception
                        Dim Prm13Country As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(93706), "")
                    End Try

                    Dim Prm16Listed As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(110948), Prefferedstockholdres)
                    Dim Prm17Holding As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(110977), Holdingavailable)
                    Dim Prm18Nodal As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111008), nodalAvailable)
                    Dim Prm19Status As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111035), statusAvailable)
                    Dim Prm20NatureofRecpt As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111072), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetValue(cmb_NatureOfReport)))
                    Dim Prm21TypeOFIncome As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111103), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetValue(cmb_TypeOfIncomeStatement)))
                    Dim Prm22TypeOFBalanceSheet As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111148), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetValue(cmb_TypeOfBalanceSheet)))
                    Dim Prm23TypeOFCash As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111187), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetValue(cmb_TypeOfCashFlow)))
                    Dim Prm14ComPAN As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111218), AppHelpers.StringConverter2.AsString(txt_CompanyPAN.Text))
                    Dim Prm15yOfOp As OleDbParameter = CmdDet.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111241), IIf(Chk_YrOfOp.Checked, AppHelpers.ManifestDataHolder.GetString2(12221), AppHelpers.ManifestDataHolder.GetString2(45514)))

                    ' The details are written to the Conname database under _companyKeySecondary,
                    ' after InitialiseConn re-targets the shared connection.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(Conname), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(96884))
                    ' This is the first assignment to result in this method, with the same success
                    ' test as in the primary save: the expected return value and an empty
                    ' ConnectionStatus.
                    If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(CmdDet), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetState(CmdDet)) = AppHelpers.EnumLookup.GetInt(96888) And AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                        result = AppHelpers.EnumLookup.GetInt(96904) <> 0
                    Else
                        result = False
                        Dim dlgResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If
                    ' The row-count test reads _dataSet through the secondary lookup keys. This is
                    ' the same dataset the primary method reads, so both methods pick their login
                    ' command text from its current contents.
                    If _dataSet.Tables(AppHelpers.EnumLookup.GetInt(96908)).Rows.Count > AppHelpers.EnumLookup.GetInt(96912) Then
                        CmdAcc.CommandText = AppHelpers.ManifestDataHolder.GetString2(115125)
                        Dim parm3 As OleDbParameter = CmdAcc.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111624), AppHelpers.StringConverter2.AsString(txt_Login.Text))
                        Dim parm4 As OleDbParameter = CmdAcc.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111643), AppHelpers.StringConverter2.AsString(txt_Password.Text))
                        Dim parm2 As OleDbParameter = CmdAcc.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111670), AppHelpers.StringConverter2.AsString(txt_Name.Text))

                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(Conname), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(96916))
                        If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(CmdAcc), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetState(CmdAcc)) = AppHelpers.EnumLookup.GetInt(96920) And AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                            ' AndAlso keeps a failure from the details write. result can only stay
                            ' True here if it was already True.
                            result = result AndAlso AppHelpers.EnumLookup.GetInt(96936) <> 0
                        Else
                            result = False
                            Dim dlgResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    Else
                        ' This fallback login command uses text 111330 with the same login,
                        ' password and name order as the other branch.
                        CmdAcc.CommandText = AppHelpers.ManifestDataHolder.GetString2(111330)
                        Dim parm3 As OleDbParameter = CmdAcc.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111624), AppHelpers.StringConverter2.AsString(txt_Login.Text))
                        Dim parm4 As OleDbParameter = CmdAcc.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111643), AppHelpers.StringConverter2.AsString(txt_Password.Text))
                        Dim parm2 As OleDbParameter = CmdAcc.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111670), AppHelpers.StringConverter2.AsString(txt_Name.Text))
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, CStr(Conname), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(96940))
                        If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(CmdAcc), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetState(CmdAcc)) = AppHelpers.EnumLookup.GetInt(96944) And AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                            result = result AndAlso AppHelpers.EnumLookup.GetInt(96960) <> 0
                        Else
                            result = False
                            Dim dlgResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    End If

                    ' DbString is rebuilt from the per-company _accessDatabasePath, giving the
                    ' same vault target as the primary save.
                    DbString = AppHelpers.AppPaths2.GetPath() & AppHelpers.ManifestDataHolder.GetString2(101818) & _accessDatabasePath
                    Dim vaultConnection As String = AppHelpers.ManifestDataHolder.GetString2(57823) & DbString
                    Dim CmdVault As OleDbCommand = New OleDbCommand()
                    CmdVault.CommandText = AppHelpers.ManifestDataHolder.GetString2(115125)
                    Dim vaultLogin As OleDbParameter = CmdVault.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111624), AppHelpers.StringConverter2.AsString(txt_Login.Text))
                    Dim vaultPassword As OleDbParameter = CmdVault.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111643), AppHelpers.StringConverter2.AsString(txt_Password.Text))
                    Dim vaultName As OleDbParameter = CmdVault.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(111670), AppHelpers.StringConverter2.AsString(txt_Name.Text))
                    ' The vault write targets GetPath, not the secondary root. When both save
                    ' methods run, the same login record is sent to this database twice through
                    ' command text 115125.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, vaultConnection, AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(96964))
                    If _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(CmdVault), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetState(CmdVault)) = AppHelpers.EnumLookup.GetInt(96968) And AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                        ' This is the last step that can change result. A failure here makes the
                        ' secondary save return False even when both Conname writes succeeded.
                        result = result AndAlso AppHelpers.EnumLookup.GetInt(96984) <> 0
                    Else
                        result = False
                        Dim dlgResult As DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If
                Catch ex As Exception
                    ' Any exception from the steps above, other than the absorbed country lookup,
                    ' sets result to False and is rethrown to the outer handler.
                    result = False
                    Throw
                End Try
                ' Returned only on the non-exception path. It is the AND of the details, login and
                ' vault outcomes for the secondary store.
                Return result
            Catch ex As Exception
                ' This shows the exception text with a lookup-derived MsgBoxStyle. The Function
                ' then ends without Return and yields False.
                Dim msgResult As MsgBoxResult = MsgBox(ex.Message, CType(AppHelpers.EnumLookup.GetInt(96988), MsgBoxStyle))
            End Try
        End If
    End Function

End Class
