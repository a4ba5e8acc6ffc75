' Validates a reconciliation entry and sends it to a database whose path depends on the company
' id. Load sets three group boxes' enabled state, puts a stored text in the year combo, then calls
' LoadReconciliationData and LoadPreviousData. On Save, HandleSaveClick checks the year and type
' combos and counts matching rows in a table of _offeringData to choose SaveReconciliation or
' UpdateReconciliation. It then sets AppSettings.SaveFlag and reloads previous data. Both writers
' open _remoteServer and bind 36 positional OLE DB parameters: 32 text boxes, two looked-up flags,
' a version code kept in the shared _selectedRow field, and the type's item data. Each writer
' catches its own exceptions.
Partial Public Class frm_Reconcillation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disposes the form as soon as closing begins. The Boolean passed to Dispose comes from a
    ''' looked-up integer tested against zero, so the stored value decides the disposal mode: True
    ''' also releases managed resources, False releases only unmanaged ones.
    ''' </summary>
    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose(AppHelpers.EnumLookup.GetInt(154908) <> 0)
    End Sub

    ''' <summary>
    ''' The order matters here. The year combo gets its stored text before the two loaders run.
    ''' HandleSaveClick later compares the year against that same stored string, so a year left
    ''' untouched since load is rejected at save time.
    ''' </summary>
    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each group box's enabled state comes from its own looked-up integer, with non-zero
        ' meaning enabled, so changing one lookup key affects only that box.
        AppHelpers.EnabledStateSetter.SetEnabled(GroupBox1, AppHelpers.EnumLookup.GetInt(154912) <> 0)
        AppHelpers.EnabledStateSetter.SetEnabled(GroupBox2, AppHelpers.EnumLookup.GetInt(154916) <> 0)
        AppHelpers.EnabledStateSetter.SetEnabled(GroupBox3, AppHelpers.EnumLookup.GetInt(154920) <> 0)
        ' This string also serves as the "nothing chosen" value for both combo guards in
        ' HandleSaveClick, so changing it here changes what those guards reject.
        AppHelpers.ComboTextAssigner.SetText(cmb_Year, AppHelpers.ManifestDataHolder.GetString2(223249))
        ' LoadReconciliationData runs before LoadPreviousData. LoadPreviousData is called again
        ' after every save attempt, so it runs repeatedly on an already loaded form.
        LoadReconciliationData()
        LoadPreviousData()

    End Sub

    ''' <summary>
    ''' Runs in a fixed order: year guard, type guard, choice between the two writers, then SaveFlag
    ''' and reload. Either guard can leave early, and then no connection is opened and SaveFlag is
    ''' left as it was.
    ''' </summary>
    Private Sub HandleSaveClick(sender As Object, e As EventArgs) Handles btn_Save.Click

        ' Year guard. The year combo's current value is compared with the text placed in it at
        ' load, and a zero result is taken as a match. The third argument is a looked-up flag that
        ' sets the comparison mode.
        If AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetValue(cmb_Year), AppHelpers.ManifestDataHolder.GetString2(223249), AppHelpers.EnumLookup.GetInt(154924) <> 0) = 0 Then
            Dim ress As DialogResult = AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(223413))
            ' Focus goes back to the year combo so the user can pick a year at once. The message
            ' result and the selection result are held in locals and never read.
            Dim selected As Boolean = AppHelpers.ControlFocuser.SelectCombo(cmb_Year)
            Exit Sub
        End If


        ' Type guard with two tests joined by VB's Or, which does not short-circuit, so both are
        ' evaluated whenever this line runs. The first counts the type value, read as a string,
        ' against a looked-up number. The second compares that value with the same load-time
        ' string used for the year. Either match stops the save.
        If AppHelpers.CountChecker.Count(AppHelpers.StringConverter2.AsString(AppHelpers.ComboSelection.GetValue(cmb_Type))) = AppHelpers.EnumLookup.GetInt(154928) Or AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetValue(cmb_Type), AppHelpers.ManifestDataHolder.GetString2(223249), AppHelpers.EnumLookup.GetInt(154932) <> 0) = AppHelpers.EnumLookup.GetInt(154936) Then
            Dim ress As DialogResult = AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(223450))
            ' Same pattern as the year guard: show a message, focus cmb_Type and leave before any
            ' database work.
            Dim selected As Boolean = AppHelpers.ControlFocuser.SelectCombo(cmb_Type)
            Exit Sub
        End If


        ' Chooses the writer. A table of _offeringData is looked up by a stored name and filtered
        ' with an expression built from two stored fragments around the type's item data (the
        ' ItemData entry at the selected index, converted to Double and formatted). The matching
        ' row count is then compared with a looked-up threshold. A count above it calls
        ' SaveReconciliation, otherwise UpdateReconciliation. Both writers later bind this same
        ' converted value as the account id.
        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_offeringData), AppHelpers.ManifestDataHolder.GetString2(223501)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(223528), AppHelpers.DoubleFormatter.FormatValue(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.IndexedItemReader.GetItem(cmb_Type.ItemData, AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(cmb_Type))))), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(154940) Then
            SaveReconciliation()
        Else
            ' UpdateReconciliation binds the same figures but in a different parameter order, so
            ' the branch taken here must match the statement each writer sends.
            UpdateReconciliation()
        End If

        ' Reached after either writer whatever the outcome, because both catch every exception and
        ' only display it. The flag value is a looked-up integer tested against zero.
        AppHelpers.AppSettings.SaveFlag = AppHelpers.EnumLookup.GetInt(154944) <> 0
        ' Same reload call the load handler makes last, repeated so the form is refreshed after
        ' each save attempt.
        LoadPreviousData()

    End Sub

    ''' <summary>
    ''' Sends the form's figures through one OleDbCommand using the statement text stored under its
    ''' own key. It differs from UpdateReconciliation only in that statement text, in binding the
    ''' account id last rather than first, in its success message and in its lookup keys.
    ''' </summary>
    Private Sub SaveReconciliation()

        Try

            ' The folder is LogPath, a stored segment, the company id and a second stored segment,
            ' combined in that order, so the resulting path changes with AppSettings.CompanyId.
            Dim folderPath As String = AppHelpers.FilterBuilder2.Combine(AppHelpers.AppSettings.LogPath, AppHelpers.ManifestDataHolder.GetString2(3019), AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(223549))
            ' The database path comes from applying a stored pattern to that folder. The pattern's
            ' content decides the final file name.
            Dim databasePath As String = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), folderPath)
            ' A Nothing result is replaced with an empty string, so ToText below is never handed
            ' Nothing for the database name.
            If databasePath Is Nothing Then
                databasePath = ""
            End If
            Dim databaseName As Object = databasePath
            Dim sqlcmd As String = ""

            ' The connection has to be initialised before ExecuteNonQueryNew runs below. Its
            ' settings are the shared connection, the derived database name, the password from
            ' AppPaths2 and a looked-up integer.
            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.StringConverter.ToText(databaseName), AppHelpers.AppPaths2.GetDataPassword(), AppHelpers.EnumLookup.GetInt(154948))


            ' One command object collects every parameter. Only its parameter collection is passed
            ' on later; the statement text travels separately in sqlcmd.
            Dim command As OleDbCommand = AppHelpers.CommandFactory.CreateCommand()
            sqlcmd = AppHelpers.ManifestDataHolder.GetString2(257104)

            ' Each figure is read from its text box, turned into a string and passed through
            ' NumberConverter.Format before binding. OLE DB text commands bind parameters by
            ' position, so this block's order must follow the placeholders in the save statement:
            ' 28 increase/decrease figures, two FY flags, four opening/ending figures, the version
            ' code and the account id, 36 in all.
            Dim paramIncNumPublicOffering As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226270), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumPublicOffering))))
            Dim paramIncNumBonusShares As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226313), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumBonusShares))))
            Dim paramIncNumRights As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226350), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumRights))))
            Dim paramIncNumPlacement As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226377), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumPlacement))))
            Dim paramIncNumAllotment As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226449), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumAllotment))))
            Dim paramIncNumCash As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226583), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumCash))))
            Dim paramIncNumAmalgamation As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226606), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumAmalgamation))))
            Dim paramIncNumOtherShares As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226645), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumOtherShares))))
            Dim paramIncNumSecurities As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226682), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumSecurities))))
            Dim paramIncNumTotal As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226717), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumTotal))))
            ' Value rows mirror the ten number rows above, field for field, so parameters 11 to 20
            ' are the increase values in the same category order as parameters 1 to 10.
            Dim paramIncValPublicOffering As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226742), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValPublicOffering))))
            Dim paramIncValBonusShares As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226785), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValBonusShares))))
            Dim paramIncValRights As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226822), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValRights))))
            Dim paramIncValPlacement As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226849), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValPlacement))))
            Dim paramIncValAllotment As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226925), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValAllotment))))
            Dim paramIncValCash As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227001), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValCash))))
            Dim paramIncValAmalgamation As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227024), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValAmalgamation))))
            Dim paramIncValOtherShares As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227063), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValOtherShares))))
            Dim paramIncValSecurities As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227100), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValSecurities))))
            Dim paramIncValTotal As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227135), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValTotal))))
            ' Decreases have four fields each for number and value (parameters 21 to 28), against
            ' ten each for increases.
            Dim paramDecNumRedeemed As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227160), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecNumRedeemed))))
            Dim paramDecNumBoughtBack As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227191), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecNumBoughtBack))))
            Dim paramDecNumOtherShares As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227226), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecNumOtherShares))))
            Dim paramDecNumTotal As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227263), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecNumTotal))))
            Dim paramDecValRedeemed As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227288), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecValRedeemed))))
            Dim paramDecValBoughtBack As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227319), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecValBoughtBack))))
            Dim paramDecValOtherShares As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227354), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecValOtherShares))))
            Dim paramDecValTotal As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227391), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecValTotal))))
            ' The two FY-difference parameters (29 and 30) are not read from the form. Each takes
            ' a looked-up integer, so every save binds the same pair of values.
            Dim paramCurrentFyDifferent As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227416), AppHelpers.EnumLookup.GetInt(154952))
            Dim paramPreviousFyDifferent As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227449), AppHelpers.EnumLookup.GetInt(154956))
            ' Opening and ending figures fill positions 31 to 34, after the FY flags and before
            ' the version code.
            Dim paramNumOpening As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227482), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_NumOpening))))
            Dim paramNumEnding As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227505), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_NumEnding))))
            Dim paramValOpening As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227526), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_ValOpening))))
            Dim paramValEnding As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227549), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_ValEnding))))

            ' The version code depends only on the year combo. When its value matches a second
            ' stored string, the code is derived from AppSettings.Original; otherwise it comes
            ' from AppSettings.Current.
            If AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetValue(cmb_Year), AppHelpers.ManifestDataHolder.GetString2(25800), AppHelpers.EnumLookup.GetInt(154960) <> 0) = 0 Then
                ' Stored in the _selectedRow field rather than a local, so the code stays set
                ' after this method returns until the next save or update overwrites it.
                _selectedRow = AppHelpers.CodeConverter.ToCode(AppHelpers.AppSettings.Original)
            Else
                _selectedRow = AppHelpers.CodeConverter.ToCode(AppHelpers.AppSettings.Current)
            End If

            ' Bound as parameter 35, after all form figures and before the account id.
            Dim paramSaveVersion As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(140543), _selectedRow)

            ' The account id is the type combo's ItemData entry at the selected index, converted
            ' to Double. HandleSaveClick used the same expression to pick this writer, so the row
            ' count checked there and the row written here use the same value. Added last, this is
            ' parameter 36.
            Dim paramAccountId As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227570), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.IndexedItemReader.GetItem(cmb_Type.ItemData, AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(cmb_Type)))))


            ' Success needs two conditions together. The value returned by ExecuteNonQueryNew must
            ' equal a looked-up number, and ConnectionStatus, read after the call as a string and
            ' compared with the empty string, must give a looked-up result.
            If AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.BothTrue(AppHelpers.OperatorEqualityComparer.CompareObjects(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sqlcmd, AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetParameters(command)), AppHelpers.EnumLookup.GetInt(154964), AppHelpers.EnumLookup.GetInt(154968) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(154972) <> 0) = AppHelpers.EnumLookup.GetInt(154976))) Then
                Dim MessageResult As DialogResult = AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(227589))
            Else
                ' On any other outcome the status text itself is shown, so a problem reported only
                ' through ConnectionStatus still reaches the user even though no exception was
                ' raised.
                Dim MessageResult As DialogResult = AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.AppSettings.ConnectionStatus)
            End If


        Catch ex As Exception
            ' Any exception from path building, connection, parameter preparation or execution
            ' ends here with only its message shown. Nothing is rethrown, so HandleSaveClick still
            ' sets SaveFlag and reloads.
            Dim ErrorResult As DialogResult = AppHelpers.MessageDisplayer.ShowMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same steps as SaveReconciliation: path, connection, 36 parameters, version code
    ''' and two-part result check. Here the account id is bound first and the version code last, to
    ''' suit the positional placeholders of its own statement text.
    ''' </summary>
    Private Sub UpdateReconciliation()

        Try

            ' Same folder and database path as SaveReconciliation, so for a given LogPath and
            ' CompanyId both writers reach one database.
            Dim folderPath As String = AppHelpers.FilterBuilder2.Combine(AppHelpers.AppSettings.LogPath, AppHelpers.ManifestDataHolder.GetString2(3019), AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(223549))
            Dim databasePath As String = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), folderPath)
            ' As in the save path, a Nothing path becomes an empty string before it is used as the
            ' database name.
            If databasePath Is Nothing Then
                databasePath = ""
            End If
            Dim databaseName As Object = databasePath
            Dim sqlcmd As String = ""

            ' Uses its own lookup key for the last InitialiseConn argument, so the save path and
            ' the update path can open the connection with different settings.
            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.StringConverter.ToText(databaseName), AppHelpers.AppPaths2.GetDataPassword(), AppHelpers.EnumLookup.GetInt(154980))


            Dim command As OleDbCommand = AppHelpers.CommandFactory.CreateCommand()
            ' A different stored statement from the one SaveReconciliation uses. Its placeholders
            ' expect the account id first.
            sqlcmd = AppHelpers.ManifestDataHolder.GetString2(259380)

            ' Parameter 1 here, but parameter 36 in the save path. Moving it would shift every
            ' other positional value by one place against the statement's placeholders.
            Dim paramAccountId As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227570), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.IndexedItemReader.GetItem(cmb_Type.ItemData, AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(cmb_Type)))))
            ' The 28 figure parameters now fill positions 2 to 29, read and formatted exactly as
            ' in the save path.
            Dim paramIncNumPublicOffering As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226270), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumPublicOffering))))
            Dim paramIncNumBonusShares As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226313), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumBonusShares))))
            Dim paramIncNumRights As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226350), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumRights))))
            Dim paramIncNumPlacement As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226377), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumPlacement))))
            Dim paramIncNumAllotment As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226449), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumAllotment))))
            Dim paramIncNumCash As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226583), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumCash))))
            Dim paramIncNumAmalgamation As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226606), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumAmalgamation))))
            Dim paramIncNumOtherShares As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226645), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumOtherShares))))
            Dim paramIncNumSecurities As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226682), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumSecurities))))
            Dim paramIncNumTotal As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226717), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncNumTotal))))
            Dim paramIncValPublicOffering As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226742), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValPublicOffering))))
            Dim paramIncValBonusShares As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226785), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValBonusShares))))
            Dim paramIncValRights As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226822), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValRights))))
            Dim paramIncValPlacement As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226849), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValPlacement))))
            Dim paramIncValAllotment As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(226925), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValAllotment))))
            Dim paramIncValCash As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227001), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValCash))))
            Dim paramIncValAmalgamation As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227024), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValAmalgamation))))
            Dim paramIncValOtherShares As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227063), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValOtherShares))))
            Dim paramIncValSecurities As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227100), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValSecurities))))
            Dim paramIncValTotal As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227135), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_IncValTotal))))
            ' Decrease figures follow the increases, so the number and value rows occupy positions
            ' 22 to 29 in this statement.
            Dim paramDecNumRedeemed As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227160), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecNumRedeemed))))
            Dim paramDecNumBoughtBack As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227191), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecNumBoughtBack))))
            Dim paramDecNumOtherShares As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227226), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecNumOtherShares))))
            Dim paramDecNumTotal As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227263), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecNumTotal))))
            Dim paramDecValRedeemed As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227288), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecValRedeemed))))
            Dim paramDecValBoughtBack As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227319), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecValBoughtBack))))
            Dim paramDecValOtherShares As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227354), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecValOtherShares))))
            Dim paramDecValTotal As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227391), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_DecValTotal))))
            ' The FY flags (positions 30 and 31) are looked-up constants rather than form input,
            ' fetched under keys distinct from the save path's.
            Dim paramCurrentFyDifferent As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227416), AppHelpers.EnumLookup.GetInt(154984))
            Dim paramPreviousFyDifferent As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227449), AppHelpers.EnumLookup.GetInt(154988))
            ' Opening and ending figures take positions 32 to 35.
            Dim paramNumOpening As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227482), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_NumOpening))))
            Dim paramNumEnding As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227505), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_NumEnding))))
            Dim paramValOpening As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227526), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_ValOpening))))
            Dim paramValEnding As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(227549), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextBoxReader.ReadText(txt_ValEnding))))

            ' Same year-based choice of version code as the save path, again written to the shared
            ' _selectedRow field instead of a local.
            If AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetValue(cmb_Year), AppHelpers.ManifestDataHolder.GetString2(25800), AppHelpers.EnumLookup.GetInt(154992) <> 0) = 0 Then
                _selectedRow = AppHelpers.CodeConverter.ToCode(AppHelpers.AppSettings.Original)
            Else
                _selectedRow = AppHelpers.CodeConverter.ToCode(AppHelpers.AppSettings.Current)
            End If

            ' Last of the 36 parameters in the update statement, parameter 36.
            Dim paramSaveVersion As OleDbParameter = AppHelpers.ParameterValueAdder.PrepareParameter(AppHelpers.CommandAccessor.GetParameters(command), AppHelpers.ManifestDataHolder.GetString2(140543), _selectedRow)


            ' Same two-part success test as the save path, with its own lookup keys. On success it
            ' shows a different stored message than the save path.
            If AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.BothTrue(AppHelpers.OperatorEqualityComparer.CompareObjects(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sqlcmd, AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetParameters(command)), AppHelpers.EnumLookup.GetInt(154996), AppHelpers.EnumLookup.GetInt(155000) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(155004) <> 0) = AppHelpers.EnumLookup.GetInt(155008))) Then
                Dim MessageResult As DialogResult = AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(123220))
            Else
                ' On failure the connection status text is shown, as in the save path.
                Dim MessageResult As DialogResult = AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.AppSettings.ConnectionStatus)
            End If


        Catch ex As Exception
            ' Catches everything and only shows the message, so the caller continues as if the
            ' update had run.
            Dim ErrorResult As DialogResult = AppHelpers.MessageDisplayer.ShowMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Gives each of the 32 figure text boxes the color from ColorProvider.GetColor. These are the
    ''' same boxes both writers bind as parameters. GetColor is called once per box, not once in
    ''' total. The body only sets background colors; adding or removing a figure box means updating
    ''' this list, both parameter blocks and both statement texts together.
    ''' </summary>
    Private Sub AddNumericValidators()

        ' The ten increase-number boxes come first, in the same category order used for parameter
        ' binding.
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncNumPublicOffering, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncNumBonusShares, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncNumRights, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncNumPlacement, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncNumAllotment, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncNumCash, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncNumAmalgamation, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncNumOtherShares, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncNumSecurities, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncNumTotal, AppHelpers.ColorProvider.GetColor())
        ' Increase-value boxes follow, mirroring the number boxes one for one.
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncValPublicOffering, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncValBonusShares, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncValRights, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncValPlacement, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncValAllotment, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncValCash, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncValAmalgamation, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncValOtherShares, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncValSecurities, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_IncValTotal, AppHelpers.ColorProvider.GetColor())
        ' The eight decrease boxes, numbers then values, get the same color treatment.
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_DecNumRedeemed, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_DecNumBoughtBack, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_DecNumOtherShares, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_DecNumTotal, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_DecValRedeemed, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_DecValBoughtBack, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_DecValOtherShares, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_DecValTotal, AppHelpers.ColorProvider.GetColor())
        ' The four opening and ending boxes close the list, in the order they are bound after the
        ' FY flags.
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_NumOpening, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_NumEnding, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_ValOpening, AppHelpers.ColorProvider.GetColor())
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_ValEnding, AppHelpers.ColorProvider.GetColor())

    End Sub
End Class
