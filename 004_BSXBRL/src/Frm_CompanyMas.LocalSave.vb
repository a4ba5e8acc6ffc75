Imports System.Data.OleDb
Imports App

Partial Public Class Frm_CompanyMas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Second RemoteClass.RemoteServer instance. SaveCompany uses it for every connection, scalar,
    ''' file-copy and non-query call. NextAvailableCode and LoadConnectionData use _remoteServer
    ''' instead, so what InitialiseConn sets up on this instance is separate from the existence
    ''' checks made while choosing the id. Both instances are handed the same AppSettings.Connection
    ''' and AppSettings.ConnectionStatus values.
    ''' </summary>
    Private DataAccessHelper As New RemoteClass.RemoteServer

    ''' <summary>
    ''' Creates a company record and its own database. It picks a free numeric id, writes the master
    ''' row, and copies a template database under a name built from that id. It then runs, against
    ''' the copy, two deletes, two flag updates, a details insert, a login insert and up to twelve
    ''' schedule statements. The return value is whatever saved last held. saved changes only in
    ''' success branches, so it is False when the copy fails, when no checked statement succeeds, or
    ''' when an exception reaches the outer handler.
    ''' </summary>
    Private Function SaveCompany() As Boolean
        ' Boolean locals start as False, so any path that leaves before the final assignment from
        ' saved returns False.
        Dim returnValue As Boolean
        ' saved is assigned only in success branches, always from a lookup value, and nothing
        ' resets it on failure. The result therefore reflects the most recent statement that
        ' succeeded, not whether all of them did, and a later failure does not clear an earlier
        ' success.
        Dim saved As Boolean
        Dim reservedFlag As Integer
        Dim connection As OleDbConnection = Nothing
        Dim databasePath As String = ""
        ' These ten commands are created before the Try. A failure inside CommandFactory.Create
        ' here goes straight to the caller instead of reaching the message-box handler at the end
        ' of the method. The company-database commands for the details, login, deletes, flags and
        ' first two cash-flow statements are created later, inside the inner Try.
        Dim cashFlowCmd3 As OleDbCommand = CommandFactory.Create()
        Dim cashFlowCmd4 As OleDbCommand = CommandFactory.Create()
        Dim cashFlowCmd5 As OleDbCommand = CommandFactory.Create()
        Dim cashFlowCmd6 As OleDbCommand = CommandFactory.Create()
        Dim incomeCmd1 As OleDbCommand = CommandFactory.Create()
        Dim incomeCmd2 As OleDbCommand = CommandFactory.Create()
        Dim incomeCmd3 As OleDbCommand = CommandFactory.Create()
        Dim incomeCmd4 As OleDbCommand = CommandFactory.Create()
        Dim incomeCmd5 As OleDbCommand = CommandFactory.Create()
        Dim incomeCmd6 As OleDbCommand = CommandFactory.Create()

        Try
            Dim holdingFlag, subsidiaryFlag, listedFlag As Integer
            Dim companyCmd As OleDbCommand = CommandFactory.Create()
            ' databasePath wraps AppPaths2.GetPath() in two fixed pieces. It is used only to point
            ' the connection at the database that the scalar query below reads the starting id
            ' from.
            databasePath = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(57823), AppPaths2.GetPath(), ManifestDataHolder.GetString2(108691))
            CommandTypeSetter.Apply(ConnectionCommandFactory.CreateCommand(ManifestDataHolder.GetString2(108730), connection), CType(EnumLookup.GetInt(95432), CommandType))
            ' InitialiseConn is called before every statement in this method, each time with the
            ' key of the database that statement targets. The ordering of each InitialiseConn and
            ' the call that follows it must be kept when statements are moved.
            DataAccessHelper.InitialiseConn(AppSettings.Connection, databasePath, AppPaths2.GetPath(), EnumLookup.GetInt(95436))
            ' The scalar result is unwrapped, cleaned by SessionState.Clean and converted by
            ' NumberConverter.Format before the increment from EnumLookup.GetConstant is added.
            ' The sum is the first candidate id handed to NextAvailableCode.
            Dim newId As Double = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(DataAccessHelper.executeScalarNew(AppSettings.Connection, ManifestDataHolder.GetString2(108730), AppSettings.ConnectionStatus, Nothing))))
            newId += EnumLookup.GetConstant(95440)
            ' NextAvailableCode skips forward past every code that either of its two server checks
            ' reports as existing. newId is overwritten with the whole-number result, so every
            ' later use of newId sees the adjusted id: parameters, the copy destination and the
            ' company database name. If NextAvailableCode rethrows, control lands in the outer
            ' Catch, the message is shown and the method returns False.
            newId = NextAvailableCode(CInt(IntegerConverter.Round(newId)))
            ' _companyId is set before the master insert and the template copy. It therefore holds
            ' the new id even when the copy fails and the method returns False.
            _companyId = CInt(IntegerConverter.Round(newId))
            ' _accessDatabasePath is a form field that OnFormLoad also sets. Here it first takes a
            ' fixed name that feeds the key for the master insert. Further down it is replaced
            ' with the name built from the new id, so after a save it holds the company-specific
            ' name.
            _accessDatabasePath = ManifestDataHolder.GetString2(101799)
            Dim staticValue As String = FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(57823), AppPaths2.GetPath(), ManifestDataHolder.GetString2(101818), _accessDatabasePath)
            ' A Nothing result from the builder is turned into an empty string, so connectionKey
            ' is never Nothing when it reaches InitialiseConn.
            If staticValue Is Nothing Then
                staticValue = ""
            End If
            Dim subsidiaryAvailFlag, companyTypeFlag As Integer
            ' connectionKey is the key for the master insert only. The company-database statements
            ' use companyDbKey, which is built later from the new id.
            Dim connectionKey As String = staticValue

            'Company master record
            CommandTextSetter.Apply(companyCmd, ManifestDataHolder.GetString2(108797))
            CommandTimeoutSetter.Apply(companyCmd, EnumLookup.GetInt(95448))
            CommandTypeSetter.Apply(companyCmd, CType(EnumLookup.GetInt(95452), CommandType))
            ' The master insert takes exactly two values: the adjusted newId, passed as a Double,
            ' and the display name typed into txt_displayname.
            Dim idParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(companyCmd), ManifestDataHolder.GetString2(109059), newId)
            Dim nameParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(companyCmd), ManifestDataHolder.GetString2(100640), StringConverter2.AsString(TextBoxReader.Read(txt_displayname)))
            ' The connection is pointed at connectionKey just before the master insert. The master
            ' row is written before the template copy, so the early return on a failed copy leaves
            ' that row in place.
            DataAccessHelper.InitialiseConn(AppSettings.Connection, connectionKey, AppPaths2.GetPath(), EnumLookup.GetInt(95456))
            Dim rowCount As Integer = IntConverter.ToInteger(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(companyCmd), AppSettings.ConnectionStatus, SessionState.GetOptions(companyCmd)))

            'Company database from the template
            DataAccessHelper.InitialiseConn(AppSettings.Connection, Nothing, AppPaths2.GetPath(), EnumLookup.GetInt(95460))
            ' The copy destination is built from the same key strings around the id as the first
            ' existence check in NextAvailableCode, but on AppPaths2.GetPath() rather than
            ' GetServerPath(). The Boolean from CopyFile alone decides whether the rest of the
            ' save runs.
            If DataAccessHelper.CopyFile(AppPaths2.GetPath(), AppPaths2.GetPath(), FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(109080)), FilterBuilder2.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(108621), DoubleFormatter.Format(newId), ManifestDataHolder.GetString2(45517)), AppSettings.ConnectionStatus, EnumLookup.GetInt(95464) <> 0) Then
                ' A VB array declaration gives the upper bound, so subtracting one makes the array
                ' hold exactly as many slots as the lookup returns. Each slot index also comes
                ' from a lookup, so the order of the pieces in the joined text is set by those
                ' values, not by the order of these assignments.
                Dim logParts(EnumLookup.GetInt(95468) - 1) As String
                logParts(EnumLookup.GetInt(95472)) = ManifestDataHolder.GetString2(109125)
                logParts(EnumLookup.GetInt(95476)) = AppPaths2.GetPath()
                logParts(EnumLookup.GetInt(95480)) = ManifestDataHolder.GetString2(101818)
                logParts(EnumLookup.GetInt(95484)) = _accessDatabasePath
                logParts(EnumLookup.GetInt(95488)) = ManifestDataHolder.GetString2(6934)
                logParts(EnumLookup.GetInt(95492)) = DoubleFormatter.Format(newId)
                logParts(EnumLookup.GetInt(95496)) = ManifestDataHolder.GetString2(6934)
                logParts(EnumLookup.GetInt(95500)) = StringConverter2.AsString(TextBoxReader.Read(txt_displayname))
                ' The joined text carries the base path, the fixed name still held in
                ' _accessDatabasePath at this point, the new id and the display name. It is passed
                ' to SessionState.ShowError only when the copy succeeded.
                SessionState.ShowError(ArrayJoiner.JoinValues(logParts))
            Else
                ' When the copy fails, the current AppSettings.ConnectionStatus text is shown and
                ' the method returns returnValue, which is still False. None of the
                ' company-database statements run.
                Dim copyResult As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                Return returnValue
            End If

            ' The connection is reinitialised without a key before _accessDatabasePath switches to
            ' the new company's name. Every statement after this point targets companyDbKey.
            DataAccessHelper.InitialiseConn(AppSettings.Connection, Nothing, AppPaths2.GetPath(), EnumLookup.GetInt(95504))
            ' The company name is built from the same two key strings that LoadConnectionData
            ' wraps around the company name, here wrapped around the formatted newId.
            _accessDatabasePath = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(90135), DoubleFormatter.Format(newId), ManifestDataHolder.GetString2(45517))
            ' If() substitutes an empty string when the builder returns Nothing, the same rule
            ' staticValue follows for the master key.
            Dim companyDbKey As String = If(FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(57823), AppPaths2.GetPath(), ManifestDataHolder.GetString2(101818), _accessDatabasePath), "")

            ' The inner Try only rethrows. Any exception from reading the form or from the
            ' company-database statements therefore ends in the outer Catch, which shows the
            ' message and makes the method return False.
            Try
                ' Each radio button, checkbox and combo selection becomes an integer flag taken
                ' from lookups. The flags feed both the text values of the two flag updates and
                ' the details insert.
                If CheckedReader.IsChecked(rbn_holdingyes) Then
                    holdingFlag = EnumLookup.GetInt(95508)
                Else
                    holdingFlag = EnumLookup.GetInt(95512)
                End If
                If CheckedReader.IsChecked(rbtn_SCyes) Then
                    subsidiaryFlag = EnumLookup.GetInt(95516)
                Else
                    subsidiaryFlag = EnumLookup.GetInt(95520)
                End If
                If CheckedReader.IsChecked(rbn_holdingyes) Then
                    holdingFlag = EnumLookup.GetInt(95524)
                Else
                    holdingFlag = EnumLookup.GetInt(95528)
                End If

                ' The listed flag has three outcomes: a match on the first string, a match on the
                ' second, or the default lookup for any other selection. A zero from CompareString
                ' counts as a match, and its third argument, which sets the comparison mode, also
                ' comes from a lookup.
                If AppHelpers.StringComparer.CompareString(ComboSelection.GetSelection(cmb_listedcom), ManifestDataHolder.GetString2(108167), EnumLookup.GetInt(95532) <> 0) = 0 Then
                    listedFlag = EnumLookup.GetInt(95536)
                ElseIf AppHelpers.StringComparer.CompareString(ComboSelection.GetSelection(cmb_listedcom), ManifestDataHolder.GetString2(108174), EnumLookup.GetInt(95540) <> 0) = 0 Then
                    listedFlag = EnumLookup.GetInt(95544)
                Else
                    listedFlag = EnumLookup.GetInt(95548)
                End If
                ' subsidiaryAvailFlag is later converted to Double for the details insert, while
                ' holdingFlag and subsidiaryFlag are added as Integers.
                If CheckBoxStateReader.IsChecked(che_SubsidiaryAvail) Then
                    subsidiaryAvailFlag = EnumLookup.GetInt(95552)
                Else
                    subsidiaryAvailFlag = EnumLookup.GetInt(95556)
                End If
                ' The second string tested is the same entry OnFormLoad writes into the
                ' cmb_comptype item list at load, so that item maps to the middle flag. Any
                ' selection matching neither string gets the third lookup value.
                If AppHelpers.StringComparer.CompareString(ComboSelection.GetSelection(cmb_comptype), ManifestDataHolder.GetString2(106854), EnumLookup.GetInt(95560) <> 0) = 0 Then
                    companyTypeFlag = EnumLookup.GetInt(95564)
                ElseIf AppHelpers.StringComparer.CompareString(ComboSelection.GetSelection(cmb_comptype), ManifestDataHolder.GetString2(108591), EnumLookup.GetInt(95568) <> 0) = 0 Then
                    companyTypeFlag = EnumLookup.GetInt(95572)
                Else
                    companyTypeFlag = EnumLookup.GetInt(95576)
                End If

                ' These command objects are local to the inner Try, alongside the ten created at
                ' the top of the method.
                Dim detailsCmd As OleDbCommand = CommandFactory.Create()
                Dim loginCmd As OleDbCommand = CommandFactory.Create()
                Dim cashFlowCmd1 As OleDbCommand = CommandFactory.Create()
                Dim cashFlowCmd2 As OleDbCommand = CommandFactory.Create()
                Dim deleteCmd1 As OleDbCommand = CommandFactory.Create()
                Dim deleteCmd2 As OleDbCommand = CommandFactory.Create()
                Dim flagCmd1 As OleDbCommand = CommandFactory.Create()
                Dim flagCmd2 As OleDbCommand = CommandFactory.Create()

                ' deleteCmd1 and deleteCmd2 share the command text and the parameter name and
                ' differ only in the parameter value. The same statement therefore runs once for
                ' each of two key values against the copied database.
                CommandTextSetter.Apply(deleteCmd1, ManifestDataHolder.GetString2(109168))
                CommandTimeoutSetter.Apply(deleteCmd1, EnumLookup.GetInt(95580))
                CommandTypeSetter.Apply(deleteCmd1, CType(EnumLookup.GetInt(95584), CommandType))
                Dim deleteParam1 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(deleteCmd1), ManifestDataHolder.GetString2(109263), EnumLookup.GetInt(95588))
                CommandTextSetter.Apply(deleteCmd2, ManifestDataHolder.GetString2(109168))
                CommandTimeoutSetter.Apply(deleteCmd2, EnumLookup.GetInt(95592))
                CommandTypeSetter.Apply(deleteCmd2, CType(EnumLookup.GetInt(95596), CommandType))
                Dim deleteParam2 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(deleteCmd2), ManifestDataHolder.GetString2(109263), EnumLookup.GetInt(95600))

                ' Each company-database statement is preceded by InitialiseConn with companyDbKey,
                ' so it runs against the copy made from the template, not against the database
                ' behind connectionKey.
                DataAccessHelper.InitialiseConn(AppSettings.Connection, companyDbKey, AppPaths2.GetPath(), EnumLookup.GetInt(95604))
                ' A delete counts as successful when the affected-row count compares equal to a
                ' lookup value and, combined with that, the comparison of ConnectionStatus with
                ' the empty string matches another lookup. On failure, ConnectionStatus is shown
                ' and the save continues, so a failed delete neither stops the method nor changes
                ' saved.
                If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(deleteCmd1), AppSettings.ConnectionStatus, SessionState.GetOptions(deleteCmd1)), EnumLookup.GetInt(95608), EnumLookup.GetInt(95612) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95616) <> 0) = EnumLookup.GetInt(95620))) Then
                    Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                End If

                DataAccessHelper.InitialiseConn(AppSettings.Connection, companyDbKey, AppPaths2.GetPath(), EnumLookup.GetInt(95624))
                ' Same test as the first delete, applied to the second key value, with the same
                ' show-and-continue handling.
                If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(deleteCmd2), AppSettings.ConnectionStatus, SessionState.GetOptions(deleteCmd2)), EnumLookup.GetInt(95628), EnumLookup.GetInt(95632) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95636) <> 0) = EnumLookup.GetInt(95640))) Then
                    Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                End If

                ' Each text picks between the same two strings, depending on whether its flag
                ' equals a lookup value. They become the value parameter of the two flag updates
                ' below.
                Dim subsidiaryText As String = ""
                Dim holdingText As String = ""
                If subsidiaryFlag = EnumLookup.GetInt(95644) Then
                    subsidiaryText = ManifestDataHolder.GetString2(19952)
                Else
                    subsidiaryText = ManifestDataHolder.GetString2(109278)
                End If
                If holdingFlag = EnumLookup.GetInt(95648) Then
                    holdingText = ManifestDataHolder.GetString2(19952)
                Else
                    holdingText = ManifestDataHolder.GetString2(109278)
                End If

                ' flagCmd1 and flagCmd2 share command text and also reuse the key parameter name
                ' of the deletes. flagCmd1 writes subsidiaryText and flagCmd2 writes holdingText,
                ' each under its own key value from a lookup.
                CommandTextSetter.Apply(flagCmd1, ManifestDataHolder.GetString2(109289))
                CommandTimeoutSetter.Apply(flagCmd1, EnumLookup.GetInt(95652))
                CommandTypeSetter.Apply(flagCmd1, CType(EnumLookup.GetInt(95656), CommandType))
                Dim flagKeyParam1 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(flagCmd1), ManifestDataHolder.GetString2(109263), EnumLookup.GetInt(95660))
                Dim flagValueParam1 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(flagCmd1), ManifestDataHolder.GetString2(37926), subsidiaryText)
                DataAccessHelper.InitialiseConn(AppSettings.Connection, companyDbKey, AppPaths2.GetPath(), EnumLookup.GetInt(95664))
                ' The flag updates test only that the row count is greater than a lookup value and
                ' ignore ConnectionStatus, unlike the deletes and schedule statements. A failure
                ' shows the status and the save moves on without touching saved.
                If Not ResultChecker.IsGreater(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(flagCmd1), AppSettings.ConnectionStatus, SessionState.GetOptions(flagCmd1)), EnumLookup.GetInt(95668), EnumLookup.GetInt(95672) <> 0) Then
                    Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                End If

                CommandTextSetter.Apply(flagCmd2, ManifestDataHolder.GetString2(109289))
                CommandTimeoutSetter.Apply(flagCmd2, EnumLookup.GetInt(95676))
                CommandTypeSetter.Apply(flagCmd2, CType(EnumLookup.GetInt(95680), CommandType))
                Dim flagKeyParam2 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(flagCmd2), ManifestDataHolder.GetString2(109263), EnumLookup.GetInt(95684))
                Dim flagValueParam2 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(flagCmd2), ManifestDataHolder.GetString2(37926), holdingText)
                DataAccessHelper.InitialiseConn(AppSettings.Connection, companyDbKey, AppPaths2.GetPath(), EnumLookup.GetInt(95688))
                ' Same greater-than test for the holding text update, with the same
                ' show-and-continue handling.
                If Not ResultChecker.IsGreater(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(flagCmd2), AppSettings.ConnectionStatus, SessionState.GetOptions(flagCmd2)), EnumLookup.GetInt(95692), EnumLookup.GetInt(95696) <> 0) Then
                    Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                End If

                'Company details
                CommandTextSetter.Apply(detailsCmd, ManifestDataHolder.GetString2(109410))
                CommandTimeoutSetter.Apply(detailsCmd, EnumLookup.GetInt(95700))
                CommandTypeSetter.Apply(detailsCmd, CType(EnumLookup.GetInt(95704), CommandType))
                ' OleDb binds parameters by their position in the collection, not by name. The
                ' order of these Add calls must therefore match the placeholder order in the
                ' details command text, and adding, removing or moving one shifts every value
                ' after it.
                Dim detailIdParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(110868), newId)
                ' txt_Name supplies both this name and the name bound in the login insert, so the
                ' two records always carry the same text.
                Dim detailNameParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(100640), StringConverter2.AsString(TextBoxReader.Read(txt_Name)))
                Dim cinParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(110875), StringConverter2.AsString(TextBoxReader.Read(txt_CIN)))
                Dim address1Param As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(93423), StringConverter2.AsString(TextBoxReader.Read(txt_AddLine1)))
                Dim address2Param As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(93442), StringConverter2.AsString(TextBoxReader.Read(txt_AddLine2)))
                Dim cityParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(93476), StringConverter2.AsString(TextBoxReader.Read(txt_City)))
                Dim districtParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(100665), StringConverter2.AsString(TextBoxReader.Read(txt_District)))
                Dim stateParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(93487), StringConverter2.AsString(ComboSelection.GetSelection(cmb_state)))
                Dim countryParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(93527), StringConverter2.AsString(ComboSelection.GetSelection(cmb_country)))
                Dim pinCodeParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(100684), StringConverter2.AsString(TextBoxReader.Read(txt_PinCode)))
                Dim companyTypeParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(100708), companyTypeFlag)
                ' The nominal value is read as text and converted by NumberConverter.Format, so
                ' the parameter carries a number, not the typed characters. NumberConverter.Format
                ' is also what OnFormLoad uses when it compares versions.
                Dim nominalParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(110884), NumberConverter.Format(StringConverter2.AsString(TextBoxReader.Read(txt_PrefNominal))))
                Dim subsidiaryAvailParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(110915), DoubleConverter.ToDouble(subsidiaryAvailFlag))
                ' Both branches add a parameter with the same name, so exactly one state-id value
                ' sits at this position whatever country is chosen. For the country matching the
                ' tested string, the value comes from cmb_state.ItemData at the selected state
                ' index. Any other country gets a fixed lookup value.
                If AppHelpers.StringComparer.CompareString(ComboSelection.GetSelection(cmb_country), ManifestDataHolder.GetString2(93647), EnumLookup.GetInt(95708) <> 0) = 0 Then
                    Dim stateIdParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(93658), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(cmb_state.ItemData, ComboSelectedIndexReader.GetIndex(cmb_state)))))
                Else
                    Dim stateIdParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(93658), EnumLookup.GetInt(95712))
                End If
                ' The currency value is the ItemData entry at the selected country index, so the
                ' ItemData list must stay aligned with the country items. If this read throws, the
                ' outer Catch shows the message and the method returns False.
                Dim currencyParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(93706), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(cmb_country.ItemData, ComboSelectedIndexReader.GetIndex(cmb_country)))))
                Dim listedParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(110948), DoubleConverter.ToDouble(listedFlag))
                ' holdingFlag and subsidiaryFlag are passed as the Integers computed above, in
                ' this fixed order relative to the listed flag.
                Dim holdingParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(110977), holdingFlag)
                Dim reservedParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(111008), reservedFlag)
                Dim subsidiaryParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(111035), subsidiaryFlag)
                ' The three report-type combos are stored as their selected text. Two of them also
                ' drive which schedule statements run further down.
                Dim natureParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(111072), StringConverter2.AsString(ComboSelection.GetSelection(cmb_NatureOfReport)))
                Dim incomeStatementParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(111103), StringConverter2.AsString(ComboSelection.GetSelection(cmb_TypeOfIncomeStatement)))
                Dim balanceSheetParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(111148), StringConverter2.AsString(ComboSelection.GetSelection(cmb_TypeOfBalanceSheet)))
                Dim cashFlowParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(111187), StringConverter2.AsString(ComboSelection.GetSelection(cmb_TypeOfCashFlow)))
                Dim panParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(111218), StringConverter2.AsString(TextBoxReader.Read(txt_CompanyPAN)))
                ' Chk_YrOfOp chooses between two fixed strings. The parameters that follow, apart
                ' from the MCA user id and password, carry constant strings, so every placeholder
                ' still receives a value.
                Dim yearParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(111241), ValueUnwrapper.GetObject(ConditionalText.Choose(CheckBoxStateReader.IsChecked(Chk_YrOfOp), ManifestDataHolder.GetString2(12221), ManifestDataHolder.GetString2(45514))))
                Dim addInfoParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(111258), ManifestDataHolder.GetString2(77933))
                Dim extraParam1 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(111275), ManifestDataHolder.GetString2(12221))
                Dim extraParam2 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(111304), ManifestDataHolder.GetString2(12221))
                ' The MCA user id and password are bound as typed into their text boxes.
                Dim mcaUserParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(98451), StringConverter2.AsString(TextBoxReader.Read(txt_McaUserid)))
                Dim mcaPasswordParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(98468), StringConverter2.AsString(TextBoxReader.Read(txt_mcapassword)))
                Dim lastParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(detailsCmd), ManifestDataHolder.GetString2(111313), ManifestDataHolder.GetString2(45514))
                ' The details insert runs on a fresh InitialiseConn for companyDbKey, like each
                ' earlier company-database statement.
                DataAccessHelper.InitialiseConn(AppSettings.Connection, companyDbKey, AppPaths2.GetPath(), EnumLookup.GetInt(95716))
                ' Success here means a row count greater than a lookup value, and it assigns
                ' saved. A failure shows ConnectionStatus and the save continues with the login
                ' insert.
                If ResultChecker.IsGreater(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(detailsCmd), AppSettings.ConnectionStatus, SessionState.GetOptions(detailsCmd)), EnumLookup.GetInt(95720), EnumLookup.GetInt(95724) <> 0) Then
                    saved = EnumLookup.GetInt(95728) <> 0
                Else
                    Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                End If

                'Login details
                CommandTextSetter.Apply(loginCmd, ManifestDataHolder.GetString2(111330))
                ' The login insert binds three values in order: login, password and the name from
                ' txt_Name.
                Dim loginParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(loginCmd), ManifestDataHolder.GetString2(111624), StringConverter2.AsString(TextBoxReader.Read(txt_Login)))
                Dim passwordParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(loginCmd), ManifestDataHolder.GetString2(111643), StringConverter2.AsString(TextBoxReader.Read(txt_Password)))
                Dim loginNameParam As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(loginCmd), ManifestDataHolder.GetString2(111670), StringConverter2.AsString(TextBoxReader.Read(txt_Name)))
                ' This is the last InitialiseConn in the method. The schedule statements that
                ' follow do not call it, so they run on the connection set up here for
                ' companyDbKey. Adding an InitialiseConn with a different key between here and the
                ' schedules would redirect all of them.
                DataAccessHelper.InitialiseConn(AppSettings.Connection, companyDbKey, AppPaths2.GetPath(), EnumLookup.GetInt(95732))
                ' Login success uses the same greater-than test as the details insert and also
                ' assigns saved.
                If ResultChecker.IsGreater(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(loginCmd), AppSettings.ConnectionStatus, SessionState.GetOptions(loginCmd)), EnumLookup.GetInt(95736), EnumLookup.GetInt(95740) <> 0) Then
                    saved = EnumLookup.GetInt(95744) <> 0
                Else
                    Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                End If

                'Cash flow schedules
                If AppHelpers.StringComparer.CompareString(ComboSelection.GetSelection(cmb_TypeOfCashFlow), ManifestDataHolder.GetString2(111703), EnumLookup.GetInt(95748) <> 0) = 0 Then
                    ' Each cash-flow branch runs six statements: three command texts, each used
                    ' twice. When the selection matches the tested string, each text is run once
                    ' with the pair (43513, 111879) and once with (111948, 111963), and the last
                    ' two statements use text 112135.
                    CommandTextSetter.Apply(cashFlowCmd1, ManifestDataHolder.GetString2(111734))
                    Dim firstParam1 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd1), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(43513))
                    Dim secondParam1 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd1), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111879))
                    ' A schedule statement counts as successful under the same combined test as
                    ' the deletes: row count equal to a lookup value plus the ConnectionStatus
                    ' comparison. Success assigns saved, and failure shows the status and
                    ' continues.
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(cashFlowCmd1), AppSettings.ConnectionStatus, SessionState.GetOptions(cashFlowCmd1)), EnumLookup.GetInt(95752), EnumLookup.GetInt(95756) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95760) <> 0) = EnumLookup.GetInt(95764))) Then
                        saved = EnumLookup.GetInt(95768) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' Same command text as cashFlowCmd1, now with the second value pair, so the
                    ' statement runs for both pairs.
                    CommandTextSetter.Apply(cashFlowCmd2, ManifestDataHolder.GetString2(111734))
                    Dim firstParam2 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd2), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim secondParam2 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd2), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111963))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(cashFlowCmd2), AppSettings.ConnectionStatus, SessionState.GetOptions(cashFlowCmd2)), EnumLookup.GetInt(95772), EnumLookup.GetInt(95776) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95780) <> 0) = EnumLookup.GetInt(95784))) Then
                        saved = EnumLookup.GetInt(95788) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' Second command text, bound once with each pair in the same order as the
                    ' first text.
                    CommandTextSetter.Apply(cashFlowCmd3, ManifestDataHolder.GetString2(112028))
                    Dim firstParam3 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd3), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(43513))
                    Dim secondParam3 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd3), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111879))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(cashFlowCmd3), AppSettings.ConnectionStatus, SessionState.GetOptions(cashFlowCmd3)), EnumLookup.GetInt(95792), EnumLookup.GetInt(95796) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95800) <> 0) = EnumLookup.GetInt(95804))) Then
                        saved = EnumLookup.GetInt(95808) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    CommandTextSetter.Apply(cashFlowCmd4, ManifestDataHolder.GetString2(112028))
                    Dim firstParam4 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd4), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim secondParam4 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd4), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111963))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(cashFlowCmd4), AppSettings.ConnectionStatus, SessionState.GetOptions(cashFlowCmd4)), EnumLookup.GetInt(95812), EnumLookup.GetInt(95816) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95820) <> 0) = EnumLookup.GetInt(95824))) Then
                        saved = EnumLookup.GetInt(95828) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' In this branch the third text is 112135. The Else branch uses 112258
                    ' instead.
                    CommandTextSetter.Apply(cashFlowCmd5, ManifestDataHolder.GetString2(112135))
                    Dim firstParam5 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd5), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(43513))
                    Dim secondParam5 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd5), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111879))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(cashFlowCmd5), AppSettings.ConnectionStatus, SessionState.GetOptions(cashFlowCmd5)), EnumLookup.GetInt(95832), EnumLookup.GetInt(95836) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95840) <> 0) = EnumLookup.GetInt(95844))) Then
                        saved = EnumLookup.GetInt(95848) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    CommandTextSetter.Apply(cashFlowCmd6, ManifestDataHolder.GetString2(112135))
                    Dim firstParam6 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd6), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim secondParam6 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd6), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111963))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(cashFlowCmd6), AppSettings.ConnectionStatus, SessionState.GetOptions(cashFlowCmd6)), EnumLookup.GetInt(95852), EnumLookup.GetInt(95856) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95860) <> 0) = EnumLookup.GetInt(95864))) Then
                        saved = EnumLookup.GetInt(95868) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                Else
                    ' In the Else branch, the first values trade partners: the pairs become
                    ' (111948, 111879) and (43513, 111963). The last two statements use text
                    ' 112258 instead of 112135. Cash flow has no third case, so one of the two
                    ' six-statement sets always runs.
                    CommandTextSetter.Apply(cashFlowCmd1, ManifestDataHolder.GetString2(111734))
                    Dim firstParam1 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd1), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim secondParam1 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd1), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111879))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(cashFlowCmd1), AppSettings.ConnectionStatus, SessionState.GetOptions(cashFlowCmd1)), EnumLookup.GetInt(95872), EnumLookup.GetInt(95876) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95880) <> 0) = EnumLookup.GetInt(95884))) Then
                        saved = EnumLookup.GetInt(95888) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' Same text as cashFlowCmd1 here, with the swapped second pair.
                    CommandTextSetter.Apply(cashFlowCmd2, ManifestDataHolder.GetString2(111734))
                    Dim firstParam2 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd2), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(43513))
                    Dim secondParam2 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd2), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111963))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(cashFlowCmd2), AppSettings.ConnectionStatus, SessionState.GetOptions(cashFlowCmd2)), EnumLookup.GetInt(95892), EnumLookup.GetInt(95896) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95900) <> 0) = EnumLookup.GetInt(95904))) Then
                        saved = EnumLookup.GetInt(95908) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' Second text with the swapped pairing, again once per pair.
                    CommandTextSetter.Apply(cashFlowCmd3, ManifestDataHolder.GetString2(112028))
                    Dim firstParam3 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd3), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim secondParam3 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd3), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111879))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(cashFlowCmd3), AppSettings.ConnectionStatus, SessionState.GetOptions(cashFlowCmd3)), EnumLookup.GetInt(95912), EnumLookup.GetInt(95916) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95920) <> 0) = EnumLookup.GetInt(95924))) Then
                        saved = EnumLookup.GetInt(95928) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    CommandTextSetter.Apply(cashFlowCmd4, ManifestDataHolder.GetString2(112028))
                    Dim firstParam4 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd4), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(43513))
                    Dim secondParam4 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd4), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111963))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(cashFlowCmd4), AppSettings.ConnectionStatus, SessionState.GetOptions(cashFlowCmd4)), EnumLookup.GetInt(95932), EnumLookup.GetInt(95936) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95940) <> 0) = EnumLookup.GetInt(95944))) Then
                        saved = EnumLookup.GetInt(95948) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' Text 112258 replaces the 112135 used by the matching branch. The second
                    ' values stay the same as above.
                    CommandTextSetter.Apply(cashFlowCmd5, ManifestDataHolder.GetString2(112258))
                    Dim firstParam5 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd5), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim secondParam5 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd5), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111879))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(cashFlowCmd5), AppSettings.ConnectionStatus, SessionState.GetOptions(cashFlowCmd5)), EnumLookup.GetInt(95952), EnumLookup.GetInt(95956) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95960) <> 0) = EnumLookup.GetInt(95964))) Then
                        saved = EnumLookup.GetInt(95968) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' The last Else statement, completing both pairs for 112258.
                    CommandTextSetter.Apply(cashFlowCmd6, ManifestDataHolder.GetString2(112258))
                    Dim firstParam6 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd6), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(43513))
                    Dim secondParam6 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(cashFlowCmd6), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(111963))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(cashFlowCmd6), AppSettings.ConnectionStatus, SessionState.GetOptions(cashFlowCmd6)), EnumLookup.GetInt(95972), EnumLookup.GetInt(95976) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(95980) <> 0) = EnumLookup.GetInt(95984))) Then
                        saved = EnumLookup.GetInt(95988) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                End If

                'Income statement schedules
                If AppHelpers.StringComparer.CompareString(ComboSelection.GetSelection(cmb_TypeOfIncomeStatement), ManifestDataHolder.GetString2(76340), EnumLookup.GetInt(95992) <> 0) = 0 Then
                    ' Income schedules reuse the three cash-flow command texts and the same two
                    ' parameter names, but with their own values. There is no final Else, so a
                    ' selection matching neither tested string skips all six statements and leaves
                    ' saved as the earlier steps set it. In this branch the pairs are (3176,
                    ' 112381) and (111948, 112420), and the last two statements use 112135.
                    CommandTextSetter.Apply(incomeCmd1, ManifestDataHolder.GetString2(111734))
                    Dim firstParam1 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd1), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(3176))
                    Dim secondParam1 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd1), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112381))
                    ' Same combined row-count and status test as the cash-flow statements. Success
                    ' assigns saved.
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(incomeCmd1), AppSettings.ConnectionStatus, SessionState.GetOptions(incomeCmd1)), EnumLookup.GetInt(95996), EnumLookup.GetInt(96000) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(96004) <> 0) = EnumLookup.GetInt(96008))) Then
                        saved = EnumLookup.GetInt(96012) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' Same text as incomeCmd1 with the second pair.
                    CommandTextSetter.Apply(incomeCmd2, ManifestDataHolder.GetString2(111734))
                    Dim firstParam2 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd2), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim secondParam2 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd2), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112420))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(incomeCmd2), AppSettings.ConnectionStatus, SessionState.GetOptions(incomeCmd2)), EnumLookup.GetInt(96016), EnumLookup.GetInt(96020) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(96024) <> 0) = EnumLookup.GetInt(96028))) Then
                        saved = EnumLookup.GetInt(96032) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' Second text, bound with each pair in the same order.
                    CommandTextSetter.Apply(incomeCmd3, ManifestDataHolder.GetString2(112028))
                    Dim firstParam3 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd3), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(3176))
                    Dim secondParam3 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd3), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112381))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(incomeCmd3), AppSettings.ConnectionStatus, SessionState.GetOptions(incomeCmd3)), EnumLookup.GetInt(96036), EnumLookup.GetInt(96040) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(96044) <> 0) = EnumLookup.GetInt(96048))) Then
                        saved = EnumLookup.GetInt(96052) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    CommandTextSetter.Apply(incomeCmd4, ManifestDataHolder.GetString2(112028))
                    Dim firstParam4 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd4), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim secondParam4 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd4), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112420))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(incomeCmd4), AppSettings.ConnectionStatus, SessionState.GetOptions(incomeCmd4)), EnumLookup.GetInt(96056), EnumLookup.GetInt(96060) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(96064) <> 0) = EnumLookup.GetInt(96068))) Then
                        saved = EnumLookup.GetInt(96072) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' Third text in this branch is 112135, matching the cash-flow matching branch.
                    CommandTextSetter.Apply(incomeCmd5, ManifestDataHolder.GetString2(112135))
                    Dim firstParam5 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd5), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(3176))
                    Dim secondParam5 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd5), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112381))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(incomeCmd5), AppSettings.ConnectionStatus, SessionState.GetOptions(incomeCmd5)), EnumLookup.GetInt(96076), EnumLookup.GetInt(96080) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(96084) <> 0) = EnumLookup.GetInt(96088))) Then
                        saved = EnumLookup.GetInt(96092) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    CommandTextSetter.Apply(incomeCmd6, ManifestDataHolder.GetString2(112135))
                    Dim firstParam6 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd6), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim secondParam6 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd6), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112420))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(incomeCmd6), AppSettings.ConnectionStatus, SessionState.GetOptions(incomeCmd6)), EnumLookup.GetInt(96096), EnumLookup.GetInt(96100) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(96104) <> 0) = EnumLookup.GetInt(96108))) Then
                        saved = EnumLookup.GetInt(96112) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                ElseIf AppHelpers.StringComparer.CompareString(ComboSelection.GetSelection(cmb_TypeOfIncomeStatement), ManifestDataHolder.GetString2(106123), EnumLookup.GetInt(96116) <> 0) = 0 Then
                    ' In the second income case the first values trade partners, giving (111948,
                    ' 112381) and (3176, 112420). The last two statements use 112258, mirroring
                    ' how the cash-flow Else branch differs from its matching branch.
                    CommandTextSetter.Apply(incomeCmd1, ManifestDataHolder.GetString2(111734))
                    Dim firstParam1 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd1), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim secondParam1 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd1), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112381))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(incomeCmd1), AppSettings.ConnectionStatus, SessionState.GetOptions(incomeCmd1)), EnumLookup.GetInt(96120), EnumLookup.GetInt(96124) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(96128) <> 0) = EnumLookup.GetInt(96132))) Then
                        saved = EnumLookup.GetInt(96136) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' Same text as incomeCmd1 with the swapped second pair.
                    CommandTextSetter.Apply(incomeCmd2, ManifestDataHolder.GetString2(111734))
                    Dim firstParam2 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd2), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(3176))
                    Dim secondParam2 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd2), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112420))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(incomeCmd2), AppSettings.ConnectionStatus, SessionState.GetOptions(incomeCmd2)), EnumLookup.GetInt(96140), EnumLookup.GetInt(96144) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(96148) <> 0) = EnumLookup.GetInt(96152))) Then
                        saved = EnumLookup.GetInt(96156) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' Second text with the swapped pairing.
                    CommandTextSetter.Apply(incomeCmd3, ManifestDataHolder.GetString2(112028))
                    Dim firstParam3 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd3), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim secondParam3 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd3), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112381))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(incomeCmd3), AppSettings.ConnectionStatus, SessionState.GetOptions(incomeCmd3)), EnumLookup.GetInt(96160), EnumLookup.GetInt(96164) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(96168) <> 0) = EnumLookup.GetInt(96172))) Then
                        saved = EnumLookup.GetInt(96176) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    CommandTextSetter.Apply(incomeCmd4, ManifestDataHolder.GetString2(112028))
                    Dim firstParam4 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd4), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(3176))
                    Dim secondParam4 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd4), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112420))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(incomeCmd4), AppSettings.ConnectionStatus, SessionState.GetOptions(incomeCmd4)), EnumLookup.GetInt(96180), EnumLookup.GetInt(96184) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(96188) <> 0) = EnumLookup.GetInt(96192))) Then
                        saved = EnumLookup.GetInt(96196) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' Text 112258 here, as in the cash-flow Else branch.
                    CommandTextSetter.Apply(incomeCmd5, ManifestDataHolder.GetString2(112258))
                    Dim firstParam5 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd5), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(111948))
                    Dim secondParam5 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd5), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112381))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(incomeCmd5), AppSettings.ConnectionStatus, SessionState.GetOptions(incomeCmd5)), EnumLookup.GetInt(96200), EnumLookup.GetInt(96204) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(96208) <> 0) = EnumLookup.GetInt(96212))) Then
                        saved = EnumLookup.GetInt(96216) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                    ' Final income statement. After it, the value in saved reflects the last
                    ' successful statement of the whole sequence.
                    CommandTextSetter.Apply(incomeCmd6, ManifestDataHolder.GetString2(112258))
                    Dim firstParam6 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd6), ManifestDataHolder.GetString2(111853), ManifestDataHolder.GetString2(3176))
                    Dim secondParam6 As OleDbParameter = ParameterValueAdder.Add(CommandAccessor.GetParameters(incomeCmd6), ManifestDataHolder.GetString2(111868), ManifestDataHolder.GetString2(112420))
                    If BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(DataAccessHelper.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetCommand(incomeCmd6), AppSettings.ConnectionStatus, SessionState.GetOptions(incomeCmd6)), EnumLookup.GetInt(96220), EnumLookup.GetInt(96224) <> 0), AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(96228) <> 0) = EnumLookup.GetInt(96232))) Then
                        saved = EnumLookup.GetInt(96236) <> 0
                    Else
                        Dim res As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                    End If
                End If
                ' returnValue takes saved only once every step has run, so an exception anywhere
                ' before this leaves it False.
                returnValue = saved
            Catch innerEx As Exception
                ' The exception is rethrown unchanged, so the outer handler is the only place this
                ' method reports errors.
                Throw
            End Try
        Catch ex As Exception
            ' The exception message is shown with a style taken from a lookup. The method then
            ' returns returnValue, still False because the inner block assigns it only as its
            ' final step.
            Dim msgResult As MsgBoxResult = MessageBoxHelper.Show(ExceptionMessageReader.GetMessage(ex), CType(EnumLookup.GetInt(96240), MsgBoxStyle), Nothing)
        End Try
        ' Single exit for the normal and exception paths. Only the failed-copy branch returns
        ' earlier, also with False.
        Return returnValue
    End Function
End Class
