Imports System.Data.OleDb
Imports App

Partial Public Class Frm_CompanyMas
    Inherits Form

    ''' <summary>
    ''' Saves a new company. First, one command is run against the master connection. Then a
    ''' sequence of steps is run against the company's own database: the details insert, the login
    ''' insert, the id-based statements, and the layout commands picked by the cash-flow and
    ''' income-statement combos. Each step is executed and checked on its own. A failed step shows
    ''' AppSettings.LastMessage and the remaining steps still run. The result is False unless some
    ''' step succeeds, and a later failure does not set it back.
    ''' </summary>
    Private Function SaveCompanyDetails2() As Boolean
        ' ff is read only in the inner Catch, where it forms part of the name of the file being
        ' deleted.
        Dim ff As Double
        ' MainSql is filled once, inside the Try, from the app path, GetString2(101818) and the
        ' first value given to _accessDatabasePath. It is read only to build masterConn.
        Dim MainSql As String = ""
        ' These twelve commands are created before the outer Try so that either layout branch can
        ' use the same objects. Each one receives its text and parameters in exactly one branch of
        ' its If, so no command is set up or executed twice in a single call.
        Dim dt_CF1 As OleDbCommand = CommandFactory.CreateCommand()
        ' dt_CF1 and dt_CF2 both receive command text 111734, and dt_CFRev1 and dt_CFRev2 both
        ' receive 112028. In each pair the two commands differ only in the values they bind.
        Dim dt_CF2 As OleDbCommand = CommandFactory.CreateCommand()
        Dim dt_CFRev1 As OleDbCommand = CommandFactory.CreateCommand()
        Dim dt_CFRev2 As OleDbCommand = CommandFactory.CreateCommand()
        Dim dt_CFRev1_New As OleDbCommand = CommandFactory.CreateCommand()
        Dim dt_CFRev2_New As OleDbCommand = CommandFactory.CreateCommand()
        ' The income-statement commands use the same three command texts as the cash-flow
        ' commands: 111734, 112028, then 112135 or 112258 depending on the branch. The two groups
        ' of steps therefore go through the same statements and differ only in the values bound.
        Dim dt_IS1 As OleDbCommand = CommandFactory.CreateCommand()
        Dim dt_IS2 As OleDbCommand = CommandFactory.CreateCommand()
        Dim dt_ISRev1 As OleDbCommand = CommandFactory.CreateCommand()
        Dim dt_ISRev2 As OleDbCommand = CommandFactory.CreateCommand()
        Dim dt_ISRev1_New As OleDbCommand = CommandFactory.CreateCommand()
        Dim dt_ISRev2_New As OleDbCommand = CommandFactory.CreateCommand()

        ' The twelve CreateCommand calls above sit outside this Try. An exception from one of them
        ' is not handled in this method and goes to the caller.
        Try
            ' These flags are filled from the form before anything is written. holding_cf and
            ' SC_CF are read again later to pick the run strings, so they must be set before
            ' dt_CFRev2_New2 and dt_CFRev2_New3 are built.
            Dim holding_cf, ifrscheck, SC_CF, Listedcheck As Integer

            ' cp_dt is the only command sent to the master connection. It binds two values, the
            ' display name first and SessionTimeout second.
            Dim cp_dt As OleDbCommand = CommandFactory.CreateCommand()
            ' _accessDatabasePath is a field, not a local. The value set here is used only to
            ' build MainSql. It is overwritten when the company path is built, and the company
            ' path stays in the field after this method returns.
            _accessDatabasePath = ManifestDataHolder.GetString2(101799)
            ' BuildFilter3 joins the app path, GetString2(101818) and the current field value in
            ' that order. The same builder later forms the company path from three parts.
            MainSql = FilterBuilder3.BuildFilter(AppPaths2.GetAppPath(), ManifestDataHolder.GetString2(101818), _accessDatabasePath)
            Dim subsidiary, comptype As Integer
            ' masterConn wraps MainSql with GetString2(57823), the same prefix that later wraps
            ' strval to make rs1. The master and company connection strings are built the same
            ' way, around different paths.
            Dim masterConn As String = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(57823), MainSql)
            ' The text, timeout and type of cp_dt all come from the key tables. dt_CF3 and the
            ' four id steps set all three in the same way, while dt_user and every layout command
            ' set only their text.
            Call CommandTextSetter.SetCommandText(cp_dt, ManifestDataHolder.GetString2(113755))
            Call CommandTimeoutSetter.SetTimeout(cp_dt, ManifestKeyHolder.GetInt(99516))
            Call CommandTypeSetter.SetCommandType(cp_dt, CType(ManifestKeyHolder.GetInt(99520), CommandType))
            ' The parameters are OleDb parameters, which are bound in the order they are added,
            ' not by name. The names passed here make no difference to binding. Every AddParameter
            ' sequence in this method must therefore match the placeholder order of its command
            ' text. Inserting, removing or reordering a call shifts every value after it into the
            ' wrong column or argument.
            Dim pparadipIN As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(cp_dt), ManifestDataHolder.GetString2(100640), StringConverter2.AsString(TextBoxReader.ReadText(txt_displayname)))
            ' AppSettings.SessionTimeout is sent to the master command here and is also formatted
            ' into the company database path further down. The master step and every later company
            ' step are therefore tied to this same value.
            Dim ppNamepIN As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(cp_dt), ManifestDataHolder.GetString2(109059), AppSettings.SessionTimeout)

            ' InitialiseConn is called before every ExecuteNonQueryNew with the connection string
            ' for the command that follows. Keep each call directly ahead of its execute, because
            ' the string passed in decides which database that command runs against.
            Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, masterConn, AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99524))
            ' A step counts as successful only when both of these hold: the execute result equals
            ' the expected key value, and comparing AppSettings.LastMessage against an empty
            ' string gives the expected key value. If either fails, LastMessage is shown. The
            ' master step assigns no return value, so a failure here does not stop the company
            ' steps that follow.
            If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(cp_dt), AppSettings.LastMessage, SessionState.GetCommand(cp_dt)), ManifestKeyHolder.GetInt(99528), ManifestKeyHolder.GetInt(99532) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(99536) <> 0) = ManifestKeyHolder.GetInt(99540))) Then

            Else
                ' The dialog shows whatever LastMessage holds after the master execute. Control
                ' then moves on to build the company path.
                Dim dresult2 As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
            End If

            ' The company database path is GetString2(90135), then the SessionTimeout text, then
            ' GetString2(45517). strval then adds the connection string prefix and separator in
            ' front of that path.
            _accessDatabasePath = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(90135), IndexFormatter.ToText(AppSettings.SessionTimeout), ManifestDataHolder.GetString2(45517))
            ' strval joins AppSettings.ConnectionString, GetString2(3019) and the new
            ' _accessDatabasePath. The field assignment on the line above must run first;
            ' otherwise strval would carry the master path instead of the company path.
            Dim strval As String = FilterBuilder3.BuildFilter(AppSettings.ConnectionString, ManifestDataHolder.GetString2(3019), _accessDatabasePath)
            ' If() turns a Nothing result into an empty string, so every later
            ' StringConverter.ToText(rs1) receives text rather than Nothing.
            Dim rs1 As Object = If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(57823), strval), "")

            ' Every step from here on runs inside this inner Try. Its Catch does not rethrow, so
            ' an exception in a company step never reaches the outer Catch. The inner Catch shows
            ' the message itself, and the function then returns False.
            Try

                '###CashFlow Statement

                If CheckedReader.IsChecked(rbn_holdingyes) Then
                    ' Each radio pair maps to one of two key values stored with the company. SC_CF
                    ' and holding_cf are later compared against other keys at the run-string
                    ' choice, so the values assigned here must stay consistent with those
                    ' comparisons.
                    holding_cf = ManifestKeyHolder.GetInt(99544)
                Else
                    ' When the holding yes radio button is not checked, holding_cf takes key
                    ' 99548. This is the value later tested against key 99740 to choose run2CFrev.
                    holding_cf = ManifestKeyHolder.GetInt(99548)
                End If

                ' SC_CF is chosen between keys 99552 and 99556 by rbtn_SCyes. It is bound into
                ' dt_CF3 and later compared with key 99736 to choose run1CFrev.
                If CheckedReader.IsChecked(rbtn_SCyes) Then
                    SC_CF = ManifestKeyHolder.GetInt(99552)
                Else
                    SC_CF = ManifestKeyHolder.GetInt(99556)
                End If

                ' ifrscheck follows rbtn_RPyes. Unlike SC_CF and holding_cf, it feeds only the
                ' pIFRS parameter of dt_CF3 and plays no part in choosing a run string.
                If CheckedReader.IsChecked(rbtn_RPyes) Then
                    ifrscheck = ManifestKeyHolder.GetInt(99560)
                Else
                    ifrscheck = ManifestKeyHolder.GetInt(99564)
                End If

                ' CompareString returning 0 means the selected text equals the tested text. Any
                ' other selected text, including a different spelling or case where the flag makes
                ' the compare exact, takes the else value.
                If App.StringComparer.CompareString(ComboSelection.GetSelectedItem(cmb_listedcom), ManifestDataHolder.GetString2(108167), ManifestKeyHolder.GetInt(99568) <> 0) = 0 Then
                    ' Listedcheck is bound only once, as pListed, the fifteenth dt_CF3 parameter.
                    ' Nothing later in the method branches on it.
                    Listedcheck = ManifestKeyHolder.GetInt(99572)
                Else
                    Listedcheck = ManifestKeyHolder.GetInt(99576)
                End If

                ' subsidiary follows the checkbox and is bound as pSubSidary, the twelfth dt_CF3
                ' parameter, right before the state code.
                If CheckBoxStateReader.IsChecked(che_SubsidiaryAvail) Then
                    subsidiary = ManifestKeyHolder.GetInt(99580)
                Else
                    subsidiary = ManifestKeyHolder.GetInt(99584)
                End If

                ' comptype compares the selected company type with GetString2(106854), using key
                ' 99588 as the compare flag. A match gives key 99592, anything else gives key
                ' 99596, and the result is bound as the tenth dt_CF3 parameter.
                If App.StringComparer.CompareString(ComboSelection.GetSelectedItem(cmb_comptype), ManifestDataHolder.GetString2(106854), ManifestKeyHolder.GetInt(99588) <> 0) = 0 Then
                    comptype = ManifestKeyHolder.GetInt(99592)
                Else
                    comptype = ManifestKeyHolder.GetInt(99596)
                End If

                ' These six commands are created only after the master step, inside the inner Try.
                ' An exception while creating them is handled by the inner Catch, which deletes
                ' the file and returns False.
                Dim Rev_cf1 As OleDbCommand = CommandFactory.CreateCommand()
                Dim dt_CFRev2_New1 As OleDbCommand = CommandFactory.CreateCommand()
                Dim dt_CFRev2_New2 As OleDbCommand = CommandFactory.CreateCommand()
                Dim dt_CFRev2_New3 As OleDbCommand = CommandFactory.CreateCommand()
                Dim dt_CF3 As OleDbCommand = CommandFactory.CreateCommand()
                ' dt_user receives only a command text and three values. Its timeout and type stay
                ' as CreateCommand left them.
                Dim dt_user As OleDbCommand = CommandFactory.CreateCommand()

                ' dt_CF3 writes the company master row. Its values come from the form and from the
                ' flags computed above, and it is the only step whose parameter list depends on a
                ' runtime branch.
                Call CommandTextSetter.SetCommandText(dt_CF3, ManifestDataHolder.GetString2(113909))
                ' The timeout and command type for dt_CF3 come from keys 99600 and 99604, in the
                ' same way as for cp_dt.
                Call CommandTimeoutSetter.SetTimeout(dt_CF3, ManifestKeyHolder.GetInt(99600))
                Call CommandTypeSetter.SetCommandType(dt_CF3, CType(ManifestKeyHolder.GetInt(99604), CommandType))

                ' This first parameter reuses the name GetString2(100640) that cp_dt used for the
                ' display name, but binds txt_Name instead of txt_displayname. The master row and
                ' the company row can therefore carry different names.
                Dim pparadip_d As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(100640), StringConverter2.AsString(TextBoxReader.ReadText(txt_Name)))
                ' CIN, the two address lines, city and district follow in form order as parameters
                ' two to six. Each passes through StringConverter2.AsString before binding.
                Dim pCIN As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(110875), StringConverter2.AsString(TextBoxReader.ReadText(txt_CIN)))
                Dim paraAddLine1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(93423), StringConverter2.AsString(TextBoxReader.ReadText(txt_AddLine1)))
                Dim paraAddLine2 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(93442), StringConverter2.AsString(TextBoxReader.ReadText(txt_AddLine2)))
                Dim paraCity As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(93476), StringConverter2.AsString(TextBoxReader.ReadText(txt_City)))
                Dim paraDistrict As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(100665), StringConverter2.AsString(TextBoxReader.ReadText(txt_District)))
                ' State and country are bound here as the selected combo text, as parameters seven
                ' and eight. They are bound again as ItemData codes at positions thirteen and
                ' fourteen, so each appears twice in dt_CF3.
                Dim pState As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(93487), StringConverter2.AsString(ComboSelection.GetSelectedItem(cmb_state)))
                Dim pCountry As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(93527), StringConverter2.AsString(ComboSelection.GetSelectedItem(cmb_country)))
                ' The pin code is the ninth parameter, and it sits between the country text and
                ' the company type.
                Dim pPinCode As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(100684), StringConverter2.AsString(TextBoxReader.ReadText(txt_PinCode)))
                ' comptype is bound tenth. Its value is one of the two keys picked by the
                ' company-type comparison above.
                Dim pCompanyType As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(100708), comptype)
                ' The nominal value is passed through NumberConverter.Format before binding, so
                ' the formatted text is stored rather than the raw box contents.
                Dim pNominal As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(110884), NumberConverter.Format(StringConverter2.AsString(TextBoxReader.ReadText(txt_PrefNominal))))
                ' The subsidiary key value is bound twelfth, directly ahead of the state code
                ' added in the If below.
                Dim pSubSidary As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(110915), subsidiary)

                ' The state code from ItemData is sent only when the selected country equals this
                ' text; for any other country a fixed key value goes in its place. Both branches
                ' add the parameter at the same point in the sequence. This keeps the count and
                ' position of the later dt_CF3 parameters the same whichever country is chosen.
                If App.StringComparer.CompareString(ComboSelection.GetSelectedItem(cmb_country), ManifestDataHolder.GetString2(93647), ManifestKeyHolder.GetInt(99608) <> 0) = 0 Then
                    ' For the matching country, the state code is read from cmb_state.ItemData at
                    ' the index that ComboSelectedIndexReader reports for cmb_state.
                    Dim pDState_Disp As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(93658), IndexedItemReader.GetItem(cmb_state.ItemData, ComboSelectedIndexReader.GetSelectedIndex(cmb_state)))
                Else
                    ' For every other country, key 99612 is bound under the same name
                    ' GetString2(93658), so the parameter list keeps its length.
                    Dim pDState_Disp As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(93658), ManifestKeyHolder.GetInt(99612))
                End If

                ' The country code is read from ItemData at the selected index, so the ItemData
                ' list must stay aligned with the combo items.
                Dim pDCountry_Disp As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(93706), IndexedItemReader.GetItem(cmb_country.ItemData, ComboSelectedIndexReader.GetSelectedIndex(cmb_country)))
                ' The four flags are bound in the order listed, holding, IFRS, SC, as parameters
                ' fifteen to eighteen. They were computed in a different order, and it is the
                ' binding order that must match the command text.
                Dim pListed As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(110948), Listedcheck)
                Dim pHolding As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(110977), holding_cf)
                Dim pIFRS As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(111008), ifrscheck)
                Dim pSC As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(111035), SC_CF)
                ' The four combo texts follow as parameters nineteen to twenty-two: nature of
                ' report, income statement, balance sheet and cash flow. The income-statement text
                ' comes before the balance-sheet text.
                Dim pNatureOfReport As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(111072), StringConverter2.AsString(ComboSelection.GetSelectedItem(cmb_NatureOfReport)))
                Dim pTypeOfIncomeStatement_Disp As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(111103), StringConverter2.AsString(ComboSelection.GetSelectedItem(cmb_TypeOfIncomeStatement)))
                Dim pTypeOfBalanceSheet_Disp As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(111148), StringConverter2.AsString(ComboSelection.GetSelectedItem(cmb_TypeOfBalanceSheet)))
                Dim pTypeOfCashFlow_Disp As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(111187), StringConverter2.AsString(ComboSelection.GetSelectedItem(cmb_TypeOfCashFlow)))
                ' The PAN is the twenty-third parameter, and the year-of-operation text after it
                ' is the last of the twenty-four.
                Dim pCompanyPAN As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(111218), StringConverter2.AsString(TextBoxReader.ReadText(txt_CompanyPAN)))
                ' The year-of-operation flag is sent as one of two fixed strings, chosen by the
                ' checkbox, not as a Boolean.
                Dim pYrOfOp As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF3), ManifestDataHolder.GetString2(111241), ConditionalText.Choose(CheckBoxStateReader.IsChecked(Chk_YrOfOp), ManifestDataHolder.GetString2(12221), ManifestDataHolder.GetString2(45514)))

                ' From this step on, every connection uses rs1, the company database built from
                ' the session value. Only cp_dt uses masterConn.
                Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99616))
                ' The success test has the same two-part shape as for cp_dt, with its own keys
                ' 99620 to 99632. On success the return value is set from key 99636.
                If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CF3), AppSettings.LastMessage, SessionState.GetCommand(dt_CF3)), ManifestKeyHolder.GetInt(99620), ManifestKeyHolder.GetInt(99624) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(99628) <> 0) = ManifestKeyHolder.GetInt(99632))) Then
                    ' The return value is assigned only on success. Each later success assigns it
                    ' again, and failures leave it unchanged.
                    SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99636) <> 0
                Else
                    ' A failed company row only shows LastMessage. The user insert and every later
                    ' step still run against rs1.
                    Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                End If

                '##Insert to User
                Call CommandTextSetter.SetCommandText(dt_user, ManifestDataHolder.GetString2(115125))

                ' Login and password are bound first and second, ahead of the name, in the order
                ' the text from key 115125 expects.
                Dim pnewuname As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_user), ManifestDataHolder.GetString2(111624), StringConverter2.AsString(TextBoxReader.ReadText(txt_Login)))
                Dim pnewpass As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_user), ManifestDataHolder.GetString2(111643), StringConverter2.AsString(TextBoxReader.ReadText(txt_Password)))
                ' The name bound here is txt_Name, the same text bound as the first dt_CF3
                ' parameter, so the user row and the company row carry the same name.
                Dim pnewname As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_user), ManifestDataHolder.GetString2(111670), StringConverter2.AsString(TextBoxReader.ReadText(txt_Name)))
                ' InitialiseConn runs again with the same rs1 text even though the previous step
                ' used it too. Each step reconnects just before it executes.
                Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99640))
                If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_user), AppSettings.LastMessage, SessionState.GetCommand(dt_user)), ManifestKeyHolder.GetInt(99644), ManifestKeyHolder.GetInt(99648) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(99652) <> 0) = ManifestKeyHolder.GetInt(99656))) Then
                    ' A successful user insert sets the return value from key 99660, whether or
                    ' not the company row step succeeded.
                    SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99660) <> 0
                Else
                    ' A failed user insert shows LastMessage, and the id steps below still run.
                    Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                End If

                ' Rev_cf1 and dt_CFRev2_New1 run the same command text and differ only in the id
                ' value they bind, giving one run per id.
                Call CommandTextSetter.SetCommandText(Rev_cf1, ManifestDataHolder.GetString2(109168))
                ' The timeout and type for Rev_cf1 come from keys 99664 and 99668. All four id
                ' steps use the parameter name GetString2(109263).
                Call CommandTimeoutSetter.SetTimeout(Rev_cf1, ManifestKeyHolder.GetInt(99664))
                Call CommandTypeSetter.SetCommandType(Rev_cf1, CType(ManifestKeyHolder.GetInt(99668), CommandType))
                ' Rev_cf1 binds key 99672 as its id. This single value is its only parameter.
                Dim CFid1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(Rev_cf1), ManifestDataHolder.GetString2(109263), ManifestKeyHolder.GetInt(99672))

                Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99676))
                ' The test uses keys 99680 to 99692 and has the same shape as the dt_CF3 check.
                If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(Rev_cf1), AppSettings.LastMessage, SessionState.GetCommand(Rev_cf1)), ManifestKeyHolder.GetInt(99680), ManifestKeyHolder.GetInt(99684) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(99688) <> 0) = ManifestKeyHolder.GetInt(99692))) Then
                    SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99696) <> 0
                Else
                    ' A failure here shows LastMessage. dt_CFRev2_New1 then runs the same text
                    ' with its own id.
                    Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                End If

                ' The command text is the same 109168 that Rev_cf1 used, set again on a separate
                ' command object.
                Call CommandTextSetter.SetCommandText(dt_CFRev2_New1, ManifestDataHolder.GetString2(109168))
                Call CommandTimeoutSetter.SetTimeout(dt_CFRev2_New1, ManifestKeyHolder.GetInt(99700))
                Call CommandTypeSetter.SetCommandType(dt_CFRev2_New1, CType(ManifestKeyHolder.GetInt(99704), CommandType))
                ' dt_CFRev2_New1 binds key 99708 as its id. This is the only difference from
                ' Rev_cf1.
                Dim CFid2 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev2_New1), ManifestDataHolder.GetString2(109263), ManifestKeyHolder.GetInt(99708))

                Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99712))
                ' The success test for this step uses keys 99716 to 99728.
                If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CFRev2_New1), AppSettings.LastMessage, SessionState.GetCommand(dt_CFRev2_New1)), ManifestKeyHolder.GetInt(99716), ManifestKeyHolder.GetInt(99720) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(99724) <> 0) = ManifestKeyHolder.GetInt(99728))) Then
                    SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99732) <> 0
                Else
                    ' After this step, control moves to choosing the two run strings.
                    Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                End If

                ' Each run string is one of two fixed strings. run1CFrev follows SC_CF and is
                ' bound with the id of dt_CFRev2_New2. run2CFrev follows holding_cf and is bound
                ' with the id of dt_CFRev2_New3.
                Dim run1CFrev As String = ""
                ' Both run strings start empty. The two If blocks below assign each of them on
                ' both branches, so neither is bound empty.
                Dim run2CFrev As String = ""

                ' If SC_CF equals key 99736, run1CFrev becomes GetString2(19952). Any other SC_CF
                ' value gives GetString2(109278).
                If SC_CF = ManifestKeyHolder.GetInt(99736) Then
                    run1CFrev = ManifestDataHolder.GetString2(19952)
                Else
                    run1CFrev = ManifestDataHolder.GetString2(109278)
                End If

                ' holding_cf is tested against key 99740 and picks between the same two texts,
                ' 19952 and 109278, for run2CFrev.
                If holding_cf = ManifestKeyHolder.GetInt(99740) Then
                    run2CFrev = ManifestDataHolder.GetString2(19952)
                Else
                    run2CFrev = ManifestDataHolder.GetString2(109278)
                End If

                ' dt_CFRev2_New2 and dt_CFRev2_New3 share one command text and bind an id and a
                ' run string in that order. Only the values differ between them.
                Call CommandTextSetter.SetCommandText(dt_CFRev2_New2, ManifestDataHolder.GetString2(109289))
                ' The timeout and type for dt_CFRev2_New2 come from keys 99744 and 99748, in the
                ' same way as for the other id steps.
                Call CommandTimeoutSetter.SetTimeout(dt_CFRev2_New2, ManifestKeyHolder.GetInt(99744))
                Call CommandTypeSetter.SetCommandType(dt_CFRev2_New2, CType(ManifestKeyHolder.GetInt(99748), CommandType))
                ' The id for this step is key 99752, bound under the shared id name
                ' GetString2(109263).
                Dim CFid3 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev2_New2), ManifestDataHolder.GetString2(109263), ManifestKeyHolder.GetInt(99752))

                ' run1CFrev is bound second under GetString2(37926), after the id, as the shared
                ' command text expects.
                Dim pDStringRun1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev2_New2), ManifestDataHolder.GetString2(37926), run1CFrev)
                Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99756))

                ' This step and the one at dt_CFRev2_New3 check only the execute result. Unlike
                ' every other step, they do not inspect AppSettings.LastMessage, so a message left
                ' behind by the provider does not count as failure here.
                If ResultChecker.IsEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CFRev2_New2), AppSettings.LastMessage, SessionState.GetCommand(dt_CFRev2_New2)), ManifestKeyHolder.GetInt(99760), ManifestKeyHolder.GetInt(99764) <> 0) Then
                    ' On success the return value is set from key 99768. The test compares only
                    ' the execute result, with key 99760 and flag 99764.
                    SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99768) <> 0
                Else
                    ' A failure shows LastMessage even though that message played no part in the
                    ' test.
                    Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                End If

                ' dt_CFRev2_New3 is set up like dt_CFRev2_New2, with timeout and type keys 99772
                ' and 99776.
                Call CommandTextSetter.SetCommandText(dt_CFRev2_New3, ManifestDataHolder.GetString2(109289))
                Call CommandTimeoutSetter.SetTimeout(dt_CFRev2_New3, ManifestKeyHolder.GetInt(99772))
                Call CommandTypeSetter.SetCommandType(dt_CFRev2_New3, CType(ManifestKeyHolder.GetInt(99776), CommandType))
                ' The id for this step is key 99780, bound before run2CFrev.
                Dim CFid4 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev2_New3), ManifestDataHolder.GetString2(109263), ManifestKeyHolder.GetInt(99780))

                ' run2CFrev, the string chosen from holding_cf, is bound second.
                Dim pDStringRun2 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev2_New3), ManifestDataHolder.GetString2(37926), run2CFrev)
                Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99784))

                If ResultChecker.IsEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CFRev2_New3), AppSettings.LastMessage, SessionState.GetCommand(dt_CFRev2_New3)), ManifestKeyHolder.GetInt(99788), ManifestKeyHolder.GetInt(99792) <> 0) Then
                    ' On success the return value is set from key 99796. The test looks only at
                    ' the execute result, with keys 99788 and 99792.
                    SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99796) <> 0
                Else
                    Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                End If

                ' Both cash-flow branches run the same three command texts twice each, and each
                ' run binds one GetString2(111853) value and one GetString2(111868) value. In this
                ' branch each first run pairs GetString2(43513) with GetString2(111879), and each
                ' second run pairs GetString2(111948) with GetString2(111963). The else branch
                ' swaps only the first value between the two runs. The third pair also uses a
                ' different text: 112135 here, 112258 there. Keep these pairings in step when
                ' editing either branch.
                If App.StringComparer.CompareString(ComboSelection.GetSelectedItem(cmb_TypeOfCashFlow), ManifestDataHolder.GetString2(111703), ManifestKeyHolder.GetInt(99800) <> 0) = 0 Then
                    ' dt_CF1 gets only its text, 111734. Its timeout and type stay as
                    ' CreateCommand gave them, as with every layout command below.
                    Call CommandTextSetter.SetCommandText(dt_CF1, ManifestDataHolder.GetString2(111734))
                    ' The first run binds GetString2(43513) under name 111853 and
                    ' GetString2(111879) under name 111868.
                    Dim PDST1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF1), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(43513))
                    Dim PDSNString1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF1), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111879))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99804))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CF1), AppSettings.LastMessage, SessionState.GetCommand(dt_CF1)), ManifestKeyHolder.GetInt(99808), ManifestKeyHolder.GetInt(99812) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(99816) <> 0) = ManifestKeyHolder.GetInt(99820))) Then
                        ' A success sets the return value from key 99824, whatever earlier steps
                        ' did.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99824) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_CF2 runs the same text 111734 a second time.
                    Call CommandTextSetter.SetCommandText(dt_CF2, ManifestDataHolder.GetString2(111734))
                    ' The second run binds GetString2(111948) and GetString2(111963).
                    Dim PDST As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF2), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim PDSNString As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF2), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111963))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99828))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CF2), AppSettings.LastMessage, SessionState.GetCommand(dt_CF2)), ManifestKeyHolder.GetInt(99832), ManifestKeyHolder.GetInt(99836) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(99840) <> 0) = ManifestKeyHolder.GetInt(99844))) Then
                        ' The success test for dt_CF2 uses keys 99832 to 99844. The return value
                        ' comes from key 99848.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99848) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_CFRev1 uses text 112028 with the first-run pair 43513 and 111879.
                    Call CommandTextSetter.SetCommandText(dt_CFRev1, ManifestDataHolder.GetString2(112028))
                    Dim pm_cfp As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev1), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(43513))
                    Dim psm_cfp As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev1), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111879))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99852))
                    ' The check uses keys 99856 to 99868 and has the same two-part shape.
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CFRev1), AppSettings.LastMessage, SessionState.GetCommand(dt_CFRev1)), ManifestKeyHolder.GetInt(99856), ManifestKeyHolder.GetInt(99860) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(99864) <> 0) = ManifestKeyHolder.GetInt(99868))) Then
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99872) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_CFRev2 repeats text 112028 with the second-run pair 111948 and 111963.
                    Call CommandTextSetter.SetCommandText(dt_CFRev2, ManifestDataHolder.GetString2(112028))
                    Dim PDSTRev As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev2), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim PDSNStrRev As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev2), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111963))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99876))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CFRev2), AppSettings.LastMessage, SessionState.GetCommand(dt_CFRev2)), ManifestKeyHolder.GetInt(99880), ManifestKeyHolder.GetInt(99884) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(99888) <> 0) = ManifestKeyHolder.GetInt(99892))) Then
                        ' The return value comes from key 99896 when this step succeeds.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99896) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_CFRev1_New uses text 112135 in this branch, with the first-run pair 43513
                    ' and 111879.
                    Call CommandTextSetter.SetCommandText(dt_CFRev1_New, ManifestDataHolder.GetString2(112135))
                    Dim pm_cfm As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev1_New), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(43513))
                    Dim psm_cfm As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev1_New), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111879))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99900))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CFRev1_New), AppSettings.LastMessage, SessionState.GetCommand(dt_CFRev1_New)), ManifestKeyHolder.GetInt(99904), ManifestKeyHolder.GetInt(99908) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(99912) <> 0) = ManifestKeyHolder.GetInt(99916))) Then
                        ' The return value comes from key 99920 on success.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99920) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_CFRev2_New closes this branch: text 112135 with the pair 111948 and
                    ' 111963.
                    Call CommandTextSetter.SetCommandText(dt_CFRev2_New, ManifestDataHolder.GetString2(112135))
                    Dim PDSTRev_new As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev2_New), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim PDSNStrRev_new As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev2_New), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111963))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99924))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CFRev2_New), AppSettings.LastMessage, SessionState.GetCommand(dt_CFRev2_New)), ManifestKeyHolder.GetInt(99928), ManifestKeyHolder.GetInt(99932) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(99936) <> 0) = ManifestKeyHolder.GetInt(99940))) Then
                        ' On success the return value comes from key 99944. This is the last
                        ' cash-flow assignment in this branch.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99944) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If
                Else
                    ' Any selected cash-flow type other than the text tested above lands here, so
                    ' this branch is the fallback and always runs when the first does not.
                    ' Compared with the branch above, the GetString2(111853) values are swapped
                    ' between the first and second run of every pair, while the GetString2(111868)
                    ' values stay where they were.
                    Call CommandTextSetter.SetCommandText(dt_CF1, ManifestDataHolder.GetString2(111734))
                    ' In this branch the first run of each pair binds GetString2(111948) with
                    ' GetString2(111879).
                    Dim PDST1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF1), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim PDSNString1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF1), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111879))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99948))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CF1), AppSettings.LastMessage, SessionState.GetCommand(dt_CF1)), ManifestKeyHolder.GetInt(99952), ManifestKeyHolder.GetInt(99956) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(99960) <> 0) = ManifestKeyHolder.GetInt(99964))) Then
                        ' The return value comes from key 99968 on success.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99968) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_CF2 repeats text 111734 for the second run of this branch.
                    Call CommandTextSetter.SetCommandText(dt_CF2, ManifestDataHolder.GetString2(111734))
                    ' The second run binds GetString2(43513) with GetString2(111963).
                    Dim PDST As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF2), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(43513))
                    Dim PDSNString As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CF2), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111963))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99972))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CF2), AppSettings.LastMessage, SessionState.GetCommand(dt_CF2)), ManifestKeyHolder.GetInt(99976), ManifestKeyHolder.GetInt(99980) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(99984) <> 0) = ManifestKeyHolder.GetInt(99988))) Then
                        ' This step's success test uses keys 99976 to 99988, and its return key is
                        ' 99992.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(99992) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_CFRev1 binds the pair 111948 and 111879 under text 112028.
                    Call CommandTextSetter.SetCommandText(dt_CFRev1, ManifestDataHolder.GetString2(112028))
                    Dim pm_cfp As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev1), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim psm_cfp As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev1), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111879))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(99996))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CFRev1), AppSettings.LastMessage, SessionState.GetCommand(dt_CFRev1)), ManifestKeyHolder.GetInt(100000), ManifestKeyHolder.GetInt(100004) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100008) <> 0) = ManifestKeyHolder.GetInt(100012))) Then
                        ' The return value comes from key 100016 on success.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100016) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_CFRev2 binds the pair 43513 and 111963 under text 112028.
                    Call CommandTextSetter.SetCommandText(dt_CFRev2, ManifestDataHolder.GetString2(112028))
                    Dim PDSTRev As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev2), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(43513))
                    Dim PDSNStrRev As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev2), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111963))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100020))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CFRev2), AppSettings.LastMessage, SessionState.GetCommand(dt_CFRev2)), ManifestKeyHolder.GetInt(100024), ManifestKeyHolder.GetInt(100028) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100032) <> 0) = ManifestKeyHolder.GetInt(100036))) Then
                        ' The return value comes from key 100040 on success.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100040) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' In this branch dt_CFRev1_New runs text 112258, with the first-run pair
                    ' 111948 and 111879.
                    Call CommandTextSetter.SetCommandText(dt_CFRev1_New, ManifestDataHolder.GetString2(112258))
                    Dim pm_cfm As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev1_New), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim psm_cfm As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev1_New), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111879))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100044))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CFRev1_New), AppSettings.LastMessage, SessionState.GetCommand(dt_CFRev1_New)), ManifestKeyHolder.GetInt(100048), ManifestKeyHolder.GetInt(100052) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100056) <> 0) = ManifestKeyHolder.GetInt(100060))) Then
                        ' The return value comes from key 100064 on success.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100064) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_CFRev2_New runs text 112258 with the pair 43513 and 111963. This ends the
                    ' cash-flow steps.
                    Call CommandTextSetter.SetCommandText(dt_CFRev2_New, ManifestDataHolder.GetString2(112258))
                    Dim PDSTRev_new As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev2_New), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(43513))
                    Dim PDSNStrRev_new As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_CFRev2_New), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111963))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100068))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_CFRev2_New), AppSettings.LastMessage, SessionState.GetCommand(dt_CFRev2_New)), ManifestKeyHolder.GetInt(100072), ManifestKeyHolder.GetInt(100076) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100080) <> 0) = ManifestKeyHolder.GetInt(100084))) Then
                        ' On success the return value comes from key 100088, the last key used by
                        ' the cash-flow block.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100088) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                End If

                '###Income Statement

                If App.StringComparer.CompareString(ComboSelection.GetSelectedItem(cmb_TypeOfIncomeStatement), ManifestDataHolder.GetString2(76340), ManifestKeyHolder.GetInt(100092) <> 0) = 0 Then

                    ' The income-statement block has no final Else. A selected type that matches
                    ' neither GetString2(76340) nor GetString2(106123) runs no income-statement
                    ' step. In this first branch, first runs bind 3176 with 112381 and second runs
                    ' bind 111948 with 112420.
                    Call CommandTextSetter.SetCommandText(dt_IS1, ManifestDataHolder.GetString2(111734))
                    ' dt_IS1 binds GetString2(3176) under name 111853 and GetString2(112381) under
                    ' name 111868.
                    Dim PDST_IS1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_IS1), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(3176))
                    Dim PDSNString_IS1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_IS1), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112381))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100096))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_IS1), AppSettings.LastMessage, SessionState.GetCommand(dt_IS1)), ManifestKeyHolder.GetInt(100100), ManifestKeyHolder.GetInt(100104) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100108) <> 0) = ManifestKeyHolder.GetInt(100112))) Then
                        ' On success the return value comes from key 100116.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100116) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_IS2 repeats text 111734 with the second-run pair 111948 and 112420.
                    Call CommandTextSetter.SetCommandText(dt_IS2, ManifestDataHolder.GetString2(111734))
                    Dim PDST_IS2 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_IS2), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim PDSNString_IS2 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_IS2), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112420))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100120))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_IS2), AppSettings.LastMessage, SessionState.GetCommand(dt_IS2)), ManifestKeyHolder.GetInt(100124), ManifestKeyHolder.GetInt(100128) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100132) <> 0) = ManifestKeyHolder.GetInt(100136))) Then
                        ' On success the return value comes from key 100140.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100140) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_ISRev1 uses text 112028 with the first-run pair 3176 and 112381.
                    Call CommandTextSetter.SetCommandText(dt_ISRev1, ManifestDataHolder.GetString2(112028))
                    Dim PDST_ISRev1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev1), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(3176))
                    Dim PDSNString_ISRev1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev1), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112381))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100144))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_ISRev1), AppSettings.LastMessage, SessionState.GetCommand(dt_ISRev1)), ManifestKeyHolder.GetInt(100148), ManifestKeyHolder.GetInt(100152) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100156) <> 0) = ManifestKeyHolder.GetInt(100160))) Then
                        ' On success the return value comes from key 100164.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100164) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_ISRev2 uses text 112028 with the pair 111948 and 112420.
                    Call CommandTextSetter.SetCommandText(dt_ISRev2, ManifestDataHolder.GetString2(112028))
                    Dim PDST_ISRev2 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev2), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim PDSNString_ISRev2 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev2), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112420))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100168))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_ISRev2), AppSettings.LastMessage, SessionState.GetCommand(dt_ISRev2)), ManifestKeyHolder.GetInt(100172), ManifestKeyHolder.GetInt(100176) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100180) <> 0) = ManifestKeyHolder.GetInt(100184))) Then
                        ' On success the return value comes from key 100188.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100188) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_ISRev1_New uses text 112135 in this branch, with the pair 3176 and
                    ' 112381.
                    Call CommandTextSetter.SetCommandText(dt_ISRev1_New, ManifestDataHolder.GetString2(112135))
                    Dim PDST_ISRev1_new As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev1_New), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(3176))
                    Dim PDSNString_ISRev1_new As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev1_New), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112381))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100192))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_ISRev1_New), AppSettings.LastMessage, SessionState.GetCommand(dt_ISRev1_New)), ManifestKeyHolder.GetInt(100196), ManifestKeyHolder.GetInt(100200) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100204) <> 0) = ManifestKeyHolder.GetInt(100208))) Then
                        ' On success the return value comes from key 100212.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100212) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_ISRev2_New uses text 112135 with the pair 111948 and 112420, and it is
                    ' the last step of this branch.
                    Call CommandTextSetter.SetCommandText(dt_ISRev2_New, ManifestDataHolder.GetString2(112135))
                    Dim PDST_ISRev2_new As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev2_New), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim PDSNString_ISRev2_new As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev2_New), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112420))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100216))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_ISRev2_New), AppSettings.LastMessage, SessionState.GetCommand(dt_ISRev2_New)), ManifestKeyHolder.GetInt(100220), ManifestKeyHolder.GetInt(100224) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100228) <> 0) = ManifestKeyHolder.GetInt(100232))) Then
                        ' On success the return value comes from key 100236.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100236) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                ElseIf App.StringComparer.CompareString(ComboSelection.GetSelectedItem(cmb_TypeOfIncomeStatement), ManifestDataHolder.GetString2(106123), ManifestKeyHolder.GetInt(100240) <> 0) = 0 Then

                    ' In the second income-statement branch, the name-111853 values swap between
                    ' runs: first runs bind 111948 and second runs bind 3176. The name-111868
                    ' values stay 112381 then 112420.
                    Call CommandTextSetter.SetCommandText(dt_IS1, ManifestDataHolder.GetString2(111734))
                    ' dt_IS1 binds GetString2(111948) with GetString2(112381).
                    Dim PDST_IS1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_IS1), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim PDSNString_IS1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_IS1), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112381))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100244))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_IS1), AppSettings.LastMessage, SessionState.GetCommand(dt_IS1)), ManifestKeyHolder.GetInt(100248), ManifestKeyHolder.GetInt(100252) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100256) <> 0) = ManifestKeyHolder.GetInt(100260))) Then
                        ' On success the return value comes from key 100264.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100264) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_IS2 repeats text 111734 with the pair 3176 and 112420.
                    Call CommandTextSetter.SetCommandText(dt_IS2, ManifestDataHolder.GetString2(111734))
                    Dim PDST_IS2 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_IS2), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(3176))
                    Dim PDSNString_IS2 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_IS2), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112420))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100268))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_IS2), AppSettings.LastMessage, SessionState.GetCommand(dt_IS2)), ManifestKeyHolder.GetInt(100272), ManifestKeyHolder.GetInt(100276) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100280) <> 0) = ManifestKeyHolder.GetInt(100284))) Then
                        ' On success the return value comes from key 100288.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100288) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_ISRev1 uses text 112028 with the pair 111948 and 112381.
                    Call CommandTextSetter.SetCommandText(dt_ISRev1, ManifestDataHolder.GetString2(112028))
                    Dim PDST_ISRev1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev1), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim PDSNString_ISRev1 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev1), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112381))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100292))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_ISRev1), AppSettings.LastMessage, SessionState.GetCommand(dt_ISRev1)), ManifestKeyHolder.GetInt(100296), ManifestKeyHolder.GetInt(100300) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100304) <> 0) = ManifestKeyHolder.GetInt(100308))) Then
                        ' On success the return value comes from key 100312.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100312) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_ISRev2 uses text 112028 with the pair 3176 and 112420.
                    Call CommandTextSetter.SetCommandText(dt_ISRev2, ManifestDataHolder.GetString2(112028))
                    Dim PDST_ISRev2 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev2), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(3176))
                    Dim PDSNString_ISRev2 As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev2), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112420))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100316))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_ISRev2), AppSettings.LastMessage, SessionState.GetCommand(dt_ISRev2)), ManifestKeyHolder.GetInt(100320), ManifestKeyHolder.GetInt(100324) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100328) <> 0) = ManifestKeyHolder.GetInt(100332))) Then
                        ' On success the return value comes from key 100336.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100336) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_ISRev1_New uses text 112258 in this branch, matching the else branch of
                    ' the cash-flow block, with the pair 111948 and 112381.
                    Call CommandTextSetter.SetCommandText(dt_ISRev1_New, ManifestDataHolder.GetString2(112258))
                    Dim PDST_ISRev1_New As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev1_New), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim PDSNString_ISRev1_New As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev1_New), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112381))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100340))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_ISRev1_New), AppSettings.LastMessage, SessionState.GetCommand(dt_ISRev1_New)), ManifestKeyHolder.GetInt(100344), ManifestKeyHolder.GetInt(100348) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100352) <> 0) = ManifestKeyHolder.GetInt(100356))) Then
                        ' On success the return value comes from key 100360.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100360) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                    ' dt_ISRev2_New is the last step of the method: text 112258 with the pair 3176
                    ' and 112420.
                    Call CommandTextSetter.SetCommandText(dt_ISRev2_New, ManifestDataHolder.GetString2(112258))
                    Dim PDST_ISRev2_new As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev2_New), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(3176))
                    Dim PDSNString_ISRev2_new As OleDbParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(dt_ISRev2_New), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112420))
                    Call _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(rs1), AppPaths2.GetAppPath(), ManifestKeyHolder.GetInt(100364))
                    If BoolConverter2.ToBoolean(BoolConverter.AndObject(OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(dt_ISRev2_New), AppSettings.LastMessage, SessionState.GetCommand(dt_ISRev2_New)), ManifestKeyHolder.GetInt(100368), ManifestKeyHolder.GetInt(100372) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(100376) <> 0) = ManifestKeyHolder.GetInt(100380))) Then
                        ' On success the return value comes from key 100384. This is the last
                        ' success assignment before the Return.
                        SaveCompanyDetails2 = ManifestKeyHolder.GetInt(100384) <> 0
                    Else
                        Dim dresult As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                    End If

                End If

                ' Return is reached only when no exception occurred in the company steps. It
                ' carries the value from the last step that succeeded.
                Return SaveCompanyDetails2
            Catch ex As Exception
                ' The file deleted here is built from the app path, GetString2(108621), the
                ' formatted ff and GetString2(45517). GetString2(45517) is the same suffix that
                ' ends the company database path.
                Call FileDeleter.DeleteFile(FilterBuilder2.Concat(AppPaths2.GetAppPath(), ManifestDataHolder.GetString2(108621), DoubleFormatter.Format(ff), ManifestDataHolder.GetString2(45517)))
                ' The False assigned here replaces any success recorded by earlier steps. A single
                ' exception among the company steps therefore makes the call return False, even
                ' after rows were written. Nothing in this method assigns ff, so every failure
                ' builds the same file name.
                SaveCompanyDetails2 = False
                ' The message style comes from key 100388, the same key the outer Catch uses. Both
                ' failure paths therefore show the exception text in the same way.
                Dim innerMsgResult As MsgBoxResult = MessageBoxHelper.Show(ExceptionMessageReader.GetMessage(ex), CType(ManifestKeyHolder.GetInt(100388), MsgBoxStyle), Nothing)
            End Try

        Catch ex As Exception
            ' An exception raised before the inner Try, during master setup or the master step, is
            ' shown here with the style from the key. After that the function returns the value
            ' assigned so far, which is always False at this point because no company step has
            ' run.
            Dim msgResult As MsgBoxResult = MessageBoxHelper.Show(ExceptionMessageReader.GetMessage(ex), CType(ManifestKeyHolder.GetInt(100388), MsgBoxStyle), Nothing)
        End Try

    End Function

End Class
