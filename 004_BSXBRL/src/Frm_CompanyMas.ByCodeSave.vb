' Collects company master details from this form's controls and writes them through _remoteServer
' to OLE DB databases, building each write as an OleDbCommand whose parameters come straight from
' text boxes, combos, radio buttons and check boxes. Every write follows the same steps: set the
' command text, bind the parameters in positional order, point the shared AppSettings.Connection
' at a target with InitialiseConn, run ExecuteNonQueryNew, then test its return value together
' with AppSettings.ConnectionStatus. The member _accessDatabasePath is reassigned partway through,
' and every path built after that depends on its new value, so the order of those statements
' matters. The Boolean outcome is carried in result, which is declared outside this method.
Imports System.Data.OleDb
Imports RemoteClass.Helper
Imports RemoteClass

Partial Public Class Frm_CompanyMas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the company master in four writes, in this order: the utility database, the company
    ''' record, the director login in the company database, then the director login in the company
    ''' file in the utility folder. A failed write shows ConnectionStatus and the next write still runs. Nothing
    ''' written earlier is undone.
    ''' </summary>
    Private Function SaveCompanyByCode() As Boolean

        ' Nothing runs unless CheckIfExists finds, in the data folder, the path built from
        ' _companyCode and the formatted company name. When it does not, control reaches End
        ' Function with no Return, so the function yields False, the default for a Boolean. The
        ' same company-name text and trailing piece reappear later, when _accessDatabasePath is
        ' rebuilt for the company database.
        If _remoteServer.CheckIfExists(AppHelpers.AppPaths2.GetDataFolder(), AppHelpers.FilterBuilder2.BuildFilter(_companyCode, AppHelpers.ManifestDataHolder.GetString2(98329), AppHelpers.IndexFormatter.ToText(AppHelpers.AppSettings.CompanyName2), AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppSettings.ConnectionStatus) Then
            ' Declared outside the Try so the later director write to the utility folder can
            ' rebuild it from the same variable.
            Dim utilityPath As String = ""
            ' Two Try blocks are nested here. This outer one covers connection setup and the first
            ' write, and the inner one covers everything from the flag assignments to the last
            ' write.
            Try
                ' These flags, and the two declared a few lines below, are assigned only inside
                ' the inner Try. Each takes one of two looked-up integers chosen by a single
                ' control.
                Dim holdingFlag As Integer
                Dim relatedPartyFlag As Integer
                Dim subsidiaryFlag As Integer
                Dim listedFlag As Integer

                ' Created by CommandFactory and filled in below; it is run only against the
                ' utility database connection string.
                Dim oleDBDeleteCommand As OleDbCommand = AppHelpers.CommandFactory.CreateCommand()
                ' _accessDatabasePath holds the utility database file name only until the company
                ' file name replaces it further down. Each path built from it depends on which of
                ' the two values it held at that moment.
                _accessDatabasePath = AppHelpers.ManifestDataHolder.GetString2(101799)

                ' The connection is built through ConClass from the data folder plus the same
                ' subfolder piece later used for utilityPath, two further manifest strings and the
                ' current _accessDatabasePath.
                Dim connectionCreated As Boolean = ConClass.CreateAccessConnection(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataFolder(), AppHelpers.ManifestDataHolder.GetString2(101818)), AppHelpers.ManifestDataHolder.GetString2(92299), AppHelpers.ManifestDataHolder.GetString2(92310), _accessDatabasePath)

                ' The utility database path joins the data folder, the subfolder piece and the
                ' file name just stored in _accessDatabasePath.
                utilityPath = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppPaths2.GetDataFolder(), AppHelpers.ManifestDataHolder.GetString2(101818), _accessDatabasePath)

                Dim subsidiaryAvailFlag As Integer
                Dim companyTypeFlag As Integer

                ' A connection string here is a fixed manifest prefix followed by the path. The
                ' company database and the company file in the utility folder get theirs the same
                ' way.
                Dim utilityConnString As String = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), utilityPath)
                ' Text, timeout and command type all come from lookups, so what this command does
                ' is set entirely by those values.
                AppHelpers.CommandTextSetter.SetValue(oleDBDeleteCommand, AppHelpers.ManifestDataHolder.GetString2(113755))
                AppHelpers.CommandTimeoutSetter.SetValue(oleDBDeleteCommand, AppHelpers.EnumLookup.GetInt(99308))
                AppHelpers.CommandTypeSetter.SetValue(oleDBDeleteCommand, AppHelpers.EnumLookup.GetInt(99312))

                ' OLE DB binds parameters by position rather than by name. These two adds, display
                ' name first and company name second, must stay in the order the command text
                ' expects.
                AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBDeleteCommand), AppHelpers.ManifestDataHolder.GetString2(100640), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_displayname)))
                AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBDeleteCommand), AppHelpers.ManifestDataHolder.GetString2(109059), AppHelpers.AppSettings.CompanyName2)

                ' InitialiseConn points the shared AppSettings.Connection at the utility database.
                ' It must run before ExecuteNonQueryNew, because every write in this method reuses
                ' that one connection object.
                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, utilityConnString, AppHelpers.AppPaths2.GetDataFolder(), AppHelpers.EnumLookup.GetInt(99316))

                ' Success needs both parts joined by BoolConverter.Combine: the value returned by
                ' ExecuteNonQueryNew compared with a looked-up value, and ConnectionStatus
                ' compared with the empty string. The Then branch is empty, so unlike the later
                ' writes this one never assigns result.
                If AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.CompareValues(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(oleDBDeleteCommand), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetValue(oleDBDeleteCommand)), AppHelpers.EnumLookup.GetInt(99320), AppHelpers.EnumLookup.GetInt(99324) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(99328) <> 0) = AppHelpers.EnumLookup.GetInt(99332))) Then
                Else
                    AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                End If

                ' From here on _accessDatabasePath names the company file, built from a manifest
                ' piece, the formatted company name and the same trailing piece used in the
                ' existence check.
                _accessDatabasePath = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(90135), AppHelpers.IndexFormatter.ToText(AppHelpers.AppSettings.CompanyName2), AppHelpers.ManifestDataHolder.GetString2(45517))
                ' The company database path joins _companyCode, a manifest piece and the company
                ' file name just stored in _accessDatabasePath.
                Dim schemePath As String = AppHelpers.FilterBuilder3.BuildFilter(_companyCode, AppHelpers.ManifestDataHolder.GetString2(3019), _accessDatabasePath)

                ' If replaces a Nothing result with an empty string, so StringConverter.ToText
                ' always receives a value. schemeConnString is typed Object and is converted at
                ' each InitialiseConn call that uses it.
                Dim schemeConnString As Object = If(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), schemePath), "")

                ' oleDBCommand carries the company record. oleDBCommand1 carries the director
                ' login, and its text depends on the row count checked further down.
                Dim oleDBCommand As OleDbCommand = AppHelpers.CommandFactory.CreateCommand()
                Dim oleDBCommand1 As OleDbCommand = AppHelpers.CommandFactory.CreateCommand()
                ' From here an exception goes to the inner Catch, which sets result to False and
                ' returns at once, so every write after the failing step is skipped. A write that
                ' merely fails its success check does not stop the rest.
                Try

                    ' Every flag in this run of checks has an Else branch, so each one holds a
                    ' value before it is bound as a parameter.
                    If AppHelpers.CheckedReader.IsChecked(rbn_holdingyes) Then
                        holdingFlag = AppHelpers.EnumLookup.GetInt(99336)
                    Else
                        holdingFlag = AppHelpers.EnumLookup.GetInt(99340)
                    End If

                    If AppHelpers.CheckedReader.IsChecked(rbtn_SCyes) Then
                        subsidiaryFlag = AppHelpers.EnumLookup.GetInt(99344)
                    Else
                        subsidiaryFlag = AppHelpers.EnumLookup.GetInt(99348)
                    End If

                    If AppHelpers.CheckedReader.IsChecked(rbtn_RPyes) Then
                        relatedPartyFlag = AppHelpers.EnumLookup.GetInt(99352)
                    Else
                        relatedPartyFlag = AppHelpers.EnumLookup.GetInt(99356)
                    End If

                    ' The listed flag compares the combo's text with a manifest string. A zero
                    ' result selects the first value and any other result selects the second,
                    ' while the looked-up third argument, tested against zero, sets the comparison
                    ' mode.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(cmb_listedcom), AppHelpers.ManifestDataHolder.GetString2(108167), AppHelpers.EnumLookup.GetInt(99360) <> 0) = 0 Then
                        listedFlag = AppHelpers.EnumLookup.GetInt(99364)
                    Else
                        listedFlag = AppHelpers.EnumLookup.GetInt(99368)
                    End If

                    ' This flag reads a check box rather than a radio button or combo, but follows
                    ' the same two-value pattern.
                    If AppHelpers.CheckBoxStateReader.GetChecked(che_SubsidiaryAvail) Then
                        subsidiaryAvailFlag = AppHelpers.EnumLookup.GetInt(99372)
                    Else
                        subsidiaryAvailFlag = AppHelpers.EnumLookup.GetInt(99376)
                    End If

                    ' The company type flag uses the same zero-result comparison as the listed
                    ' flag, against a different manifest string.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(cmb_comptype), AppHelpers.ManifestDataHolder.GetString2(106854), AppHelpers.EnumLookup.GetInt(99380) <> 0) = 0 Then
                        companyTypeFlag = AppHelpers.EnumLookup.GetInt(99384)
                    Else
                        companyTypeFlag = AppHelpers.EnumLookup.GetInt(99388)
                    End If

                    ' Text, timeout and type are set before any parameter is added. From here to
                    ' the year-of-operation value the parameters bind by position, so their order
                    ' must match the command text.
                    AppHelpers.CommandTextSetter.SetValue(oleDBCommand, AppHelpers.ManifestDataHolder.GetString2(113909))
                    AppHelpers.CommandTimeoutSetter.SetValue(oleDBCommand, AppHelpers.EnumLookup.GetInt(99392))
                    AppHelpers.CommandTypeSetter.SetValue(oleDBCommand, AppHelpers.EnumLookup.GetInt(99396))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(100640), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_Name)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(110875), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_CIN)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(93423), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_AddLine1)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(93442), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_AddLine2)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(93476), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_City)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(100665), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_District)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(93487), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetText(cmb_state)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(93527), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetText(cmb_country)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(100684), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_PinCode)))

                    ' Flags are bound as the integers chosen above, while text fields pass through
                    ' StringConverter2.AsString first.
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(100708), companyTypeFlag)

                    ' The preference nominal text goes through NumberConverter.Format, so the
                    ' parameter receives the formatted form rather than the raw text box contents.
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(110884), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_PrefNominal))))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(110915), subsidiaryAvailFlag)

                    ' The state code comes from cmb_state's ItemData at the selected index only
                    ' when the country combo matches one manifest string; for any other country a
                    ' fixed looked-up value is bound. Both branches add the same parameter name,
                    ' so the positional count stays the same.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(cmb_country), AppHelpers.ManifestDataHolder.GetString2(93647), AppHelpers.EnumLookup.GetInt(99400) <> 0) = 0 Then
                        AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(93658), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.IndexedItemReader.GetItem(cmb_state.ItemData, AppHelpers.ComboSelectedIndexReader.GetIndex(cmb_state))))
                    Else
                        AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(93658), AppHelpers.EnumLookup.GetInt(99404))
                    End If

                    ' Reading the country's ItemData is wrapped so that any exception binds an
                    ' empty string instead. This keeps the parameter in its slot and lets the save
                    ' go on.
                    Try
                        AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(93706), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.IndexedItemReader.GetItem(cmb_country.ItemData, AppHelpers.ComboSelectedIndexReader.GetIndex(cmb_country))))
                    Catch ex As Exception
                        AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(93706), "")
                    End Try

                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(110948), listedFlag)
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(110977), holdingFlag)
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(111008), relatedPartyFlag)
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(111035), subsidiaryFlag)
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(111072), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetText(cmb_NatureOfReport)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(111103), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetText(cmb_TypeOfIncomeStatement)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(111148), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetText(cmb_TypeOfBalanceSheet)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(111187), AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetText(cmb_TypeOfCashFlow)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(111218), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_CompanyPAN)))

                    ' The year-of-operation check box picks one of two manifest strings through
                    ' ConditionalText.Choose, and the unwrapped string is bound as the last
                    ' parameter.
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand), AppHelpers.ManifestDataHolder.GetString2(111241), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ConditionalText.Choose(AppHelpers.CheckBoxStateReader.GetChecked(Chk_YrOfOp), AppHelpers.ManifestDataHolder.GetString2(12221), AppHelpers.ManifestDataHolder.GetString2(45514))))

                    ' Re-points the shared connection from the utility database to the company
                    ' database before the company record is written.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.StringConverter.ToText(schemeConnString), AppHelpers.AppPaths2.GetDataFolder(), AppHelpers.EnumLookup.GetInt(99408))
                    ' Same two-part success test as the first write. Here success stores a
                    ' looked-up Boolean in result, which is assigned only on a success or in the
                    ' inner Catch.
                    If AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.CompareValues(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(oleDBCommand), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetValue(oleDBCommand)), AppHelpers.EnumLookup.GetInt(99412), AppHelpers.EnumLookup.GetInt(99416) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(99420) <> 0) = AppHelpers.EnumLookup.GetInt(99424))) Then
                        result = AppHelpers.EnumLookup.GetInt(99428) <> 0
                    Else
                        AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)

                    End If
                    ' The login command text is chosen by the row count of one table in _dataSet,
                    ' which is filled outside this method. Above a looked-up threshold it uses the
                    ' same text as the final utility-folder write, otherwise a different text;
                    ' both branches bind login, password and name in that order.
                    If AppHelpers.RowCounter.GetCount(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.EnumLookup.GetInt(99432)))) > AppHelpers.EnumLookup.GetInt(99436) Then

                        ' Only the text and parameters are set on oleDBCommand1, so its timeout
                        ' and command type stay as CommandFactory created them.
                        AppHelpers.CommandTextSetter.SetValue(oleDBCommand1, AppHelpers.ManifestDataHolder.GetString2(115125))

                        AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand1), AppHelpers.ManifestDataHolder.GetString2(111624), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_Login)))
                        AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand1), AppHelpers.ManifestDataHolder.GetString2(111643), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_Password)))
                        AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand1), AppHelpers.ManifestDataHolder.GetString2(111670), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_Name)))
                        ' InitialiseConn runs again before this write with the company connection
                        ' string, each call passing its own looked-up last argument.
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.StringConverter.ToText(schemeConnString), AppHelpers.AppPaths2.GetDataFolder(), AppHelpers.EnumLookup.GetInt(99440))

                        If AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.CompareValues(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(oleDBCommand1), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetValue(oleDBCommand1)), AppHelpers.EnumLookup.GetInt(99444), AppHelpers.EnumLookup.GetInt(99448) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(99452) <> 0) = AppHelpers.EnumLookup.GetInt(99456))) Then
                            ' A success here overwrites the value the company write stored. For
                            ' example, if the company write fails and this one succeeds, result
                            ' still ends up holding this write's looked-up value.
                            result = AppHelpers.EnumLookup.GetInt(99460) <> 0
                        Else
                            AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)

                        End If
                    Else

                        ' This branch binds the same three values as the other branch, only under
                        ' a different command text.
                        AppHelpers.CommandTextSetter.SetValue(oleDBCommand1, AppHelpers.ManifestDataHolder.GetString2(111330))

                        AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand1), AppHelpers.ManifestDataHolder.GetString2(111624), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_Login)))
                        AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand1), AppHelpers.ManifestDataHolder.GetString2(111643), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_Password)))
                        AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand1), AppHelpers.ManifestDataHolder.GetString2(111670), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_Name)))

                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.StringConverter.ToText(schemeConnString), AppHelpers.AppPaths2.GetDataFolder(), AppHelpers.EnumLookup.GetInt(99464))

                        If AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.CompareValues(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(oleDBCommand1), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetValue(oleDBCommand1)), AppHelpers.EnumLookup.GetInt(99468), AppHelpers.EnumLookup.GetInt(99472) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(99476) <> 0) = AppHelpers.EnumLookup.GetInt(99480))) Then
                            result = AppHelpers.EnumLookup.GetInt(99484) <> 0

                        Else
                            AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)

                        End If

                    End If

                    ' utilityPath is rebuilt from the same data folder and subfolder pieces, but
                    ' _accessDatabasePath now holds the company file name. The path therefore
                    ' names the company's file inside the utility folder, not the utility
                    ' database.
                    utilityPath = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppPaths2.GetDataFolder(), AppHelpers.ManifestDataHolder.GetString2(101818), _accessDatabasePath)

                    Dim customerConnString As String = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), utilityPath)

                    ' A fresh command is used so the three parameters already bound to
                    ' oleDBCommand1 are not added a second time.
                    Dim oleDBCommand_cus As OleDbCommand
                    oleDBCommand_cus = AppHelpers.CommandFactory.CreateCommand()

                    ' This is the same command text as the row-count branch above, so the company
                    ' file in the utility folder receives the same login statement.
                    AppHelpers.CommandTextSetter.SetValue(oleDBCommand_cus, AppHelpers.ManifestDataHolder.GetString2(115125))

                    ' Login, password, then name: the same positional order used for
                    ' oleDBCommand1.
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand_cus), AppHelpers.ManifestDataHolder.GetString2(111624), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_Login)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand_cus), AppHelpers.ManifestDataHolder.GetString2(111643), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_Password)))
                    AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(oleDBCommand_cus), AppHelpers.ManifestDataHolder.GetString2(111670), AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.GetText(txt_Name)))

                    ' Switches the shared connection from the scheme database to the company file
                    ' in the utility folder for the last write.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, customerConnString, AppHelpers.AppPaths2.GetDataFolder(), AppHelpers.EnumLookup.GetInt(99488))

                    ' This is the last success test. Because each success overwrites result, the
                    ' returned value comes from the last write that passed; for example, if the
                    ' company write succeeds and this one fails, result keeps the company write's
                    ' value.
                    If AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.CompareValues(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(oleDBCommand_cus), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetValue(oleDBCommand_cus)), AppHelpers.EnumLookup.GetInt(99492), AppHelpers.EnumLookup.GetInt(99496) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(99500) <> 0) = AppHelpers.EnumLookup.GetInt(99504))) Then
                        result = AppHelpers.EnumLookup.GetInt(99508) <> 0

                    Else
                        AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)

                    End If

                Catch exp As Exception
                    ' Shows the exception text with a looked-up style. Setting result to False
                    ' here is the only place this method gives it a literal value.
                    AppHelpers.MessageBoxHelper.Show(AppHelpers.ExceptionMessageReader.GetMessage(exp), AppHelpers.EnumLookup.GetInt(99512), Nothing)
                    result = False
                End Try
                ' Reached when the inner Try finishes normally or through its Catch. Either way
                ' the value returned is whatever the last assignment left in result.
                Return result
            Catch op As Exception
                ' Catches failures before the inner Try, such as in connection setup, path
                ' building or the first write. No Return follows, so the function yields False,
                ' the Boolean default.
                AppHelpers.MessageBoxHelper.Show(AppHelpers.ExceptionMessageReader.GetMessage(op), AppHelpers.EnumLookup.GetInt(99512), Nothing)
            End Try
        End If
    End Function

End Class
