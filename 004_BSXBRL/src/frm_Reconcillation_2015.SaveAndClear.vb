' Collects the form's reconciliation figures into one parameterised command for a remote server,
' and fills the form's data sets and type list from that server. Every remote call first rebuilds
' a connection string from the application's settings and passes it to
' _remoteServer.InitialiseConn, so each method can run on its own. LoadMainData fills
' ReconciliationData, and RefreshDetails reads it when cmb_Year changes to fill cmb_Type and its
' parallel ItemData list. SaveReconciliation then reads the type code from ItemData at cmb_Type's
' selected index and writes SelectedYear, a field RefreshDetails also sets. The other methods
' register or blank the text boxes and do no remote work.
Imports System.Data.OleDb

Partial Public Class frm_Reconcillation_2015
    Inherits Form

#Region "Save"

    ''' <summary>
    ''' Builds one parameter for the type, one for each of the form's numeric boxes, two fixed
    ''' integers and the year, then sends them with a single ExecuteNonQueryNew call. The user sees
    ''' a success message or the server's LastMessage. Nothing is written to the boxes and no data
    ''' set is reloaded afterwards.
    ''' </summary>
    Private Sub SaveReconciliation()
        Try
            ' The same four-step connection setup appears in LoadMainData and LoadSummaryData. A
            ' change to how the connection string is built must be made in all three.
            Dim elementfiling As String = App.FilterBuilder2.Combine(App.AppSettings.ConnectionString, App.ManifestDataHolder.GetString2(3019), App.AppSettings.UserName, App.ManifestDataHolder.GetString2(223549))
            Dim remotedummy As String = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(57823), elementfiling)
            Dim con As String
            ' A Nothing result from BuildFilter becomes an empty string, so InitialiseConn is
            ' never passed Nothing for the connection text.
            If remotedummy Is Nothing Then con = "" Else con = remotedummy

            Dim p_strSQL As String = ""
            ' The last argument is a fixed integer read from ManifestKeyHolder. Each caller passes
            ' a different key, so the three InitialiseConn calls in this file are not
            ' interchangeable.
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.StringConverter.ToText(con), App.AppPaths2.GetSystemId(), App.ManifestKeyHolder.GetInt(141380))

            ' The command only carries the parameter collection. Its own command text is never set
            ' here, and the statement travels separately as p_strSQL to ExecuteNonQueryNew.
            Dim p_command As OleDbCommand = App.CommandFactory.Create()
            ' The statement text is read from ManifestDataHolder, so its placeholders must stay in
            ' step with the parameters added below.
            p_strSQL = App.ManifestDataHolder.GetString2(227628)

            ' The type value is the ItemData entry at cmb_Type's selected index. It is converted
            ' to Double, so RefreshDetails must have filled ItemData in the same order as the
            ' visible items.
            Dim p_para1 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227570), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(cmb_Type.ItemData, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Type)))))
            ' Each box's text goes through AsString and NumberConverter.Format before binding. The
            ' parameters enter the collection in the order of these lines, and OleDb binds
            ' parameters by position, not by name, so a new field must go at the position the
            ' statement expects.
            Dim p_para2 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226270), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncNumPublicOffering))))
            Dim p_para3 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226313), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncNumBonusShares))))
            Dim p_para4 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226350), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncNumRights))))
            Dim p_para5 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226377), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncNumPlacement))))
            Dim p_para6 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226410), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncNumOthPlacement))))
            Dim p_para7 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226449), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncNumAllotment))))
            Dim p_para8 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226482), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncNumOthAllotment))))
            Dim p_para9 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226521), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncNumEmployee))))
            Dim p_para10 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226583), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncNumCash))))
            Dim p_para11 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226606), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncNumAmalgamation))))
            Dim p_para12 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226645), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncNumOtherShares))))
            Dim p_para13 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226682), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncNumSecurities))))
            ' Total boxes are sent exactly as typed. Nothing here adds up the detail boxes or
            ' compares them with the total.
            Dim p_para14 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226717), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncNumTotal))))
            Dim p_para15 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226742), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncValPublicOffering))))
            Dim p_para16 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226785), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncValBonusShares))))
            Dim p_para17 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226822), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncValRights))))
            Dim p_para18 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226849), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncValPlacement))))
            Dim p_para19 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226884), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncValOthPlacement))))
            Dim p_para20 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226925), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncValAllotment))))
            Dim p_para21 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226960), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncValOthAllotment))))
            Dim p_para22 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(226552), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncValEmployee))))
            Dim p_para23 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227001), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncValCash))))
            Dim p_para24 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227024), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncValAmalgamation))))
            Dim p_para25 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227063), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncValOtherShares))))
            Dim p_para26 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227100), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncValSecurities))))
            Dim p_para27 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227135), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_IncValTotal))))
            Dim p_para28 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227160), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_DecNumRedeemed))))
            Dim p_para29 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227191), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_DecNumBoughtBack))))
            Dim p_para30 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227226), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_DecNumOtherShares))))
            Dim p_para31 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227263), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_DecNumTotal))))
            Dim p_para32 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227288), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_DecValRedeemed))))
            Dim p_para33 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227319), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_DecValBoughtBack))))
            Dim p_para34 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227354), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_DecValOtherShares))))
            Dim p_para35 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227391), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_DecValTotal))))
            ' These two values come from fixed ManifestKeyHolder keys, not from any control. They
            ' sit between the decrease totals and the opening/ending figures in parameter order.
            Dim p_para36 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227416), App.ManifestKeyHolder.GetInt(141384))
            Dim p_para37 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227449), App.ManifestKeyHolder.GetInt(141388))
            ' The opening boxes are sent as well. ClearTextBoxes does not empty them, so a save
            ' after clearing still carries their earlier text.
            Dim p_para38 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227482), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_NumOpening))))
            Dim p_para39 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227505), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_NumEnding))))
            Dim p_para40 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227526), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_ValOpening))))
            Dim p_para41 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(227549), App.NumberConverter.Format(App.StringConverter2.AsString(App.TextBoxReader.GetText(txt_ValEnding))))
            ' Only one year text is tested here: a match picks the code from DefaultDateFormat,
            ' and any other text, an empty one included, falls to DefaultNumberFormat.
            ' RefreshDetails tests a second text explicitly and otherwise leaves SelectedYear
            ' alone.
            If App.StringComparer.CompareString(App.ComboSelection.GetText(cmb_Year), App.ManifestDataHolder.GetString2(25800), App.ManifestKeyHolder.GetInt(141392) <> 0) = 0 Then
                SelectedYear = App.CodeConverter.ToCode(App.AppSettings.DefaultDateFormat)
            Else
                SelectedYear = App.CodeConverter.ToCode(App.AppSettings.DefaultNumberFormat)
            End If
            ' The year is bound last, after the value just stored in the shared SelectedYear
            ' field, which RefreshDetails also uses to filter rows.
            Dim p_para42 As OleDbParameter = App.ParameterValueAdder.Add(App.CommandAccessor.GetParameters(p_command), App.ManifestDataHolder.GetString2(140543), SelectedYear)

            ' Two tests decide success: the value returned by ExecuteNonQueryNew against one fixed
            ' key, and the comparison of LastMessage with an empty string against another.
            ' App.BoolConverter.Combine joins the two tests. LastMessage is handed to the call and
            ' then read back for the message.
            If App.BoolConverter2.ToBoolean(App.BoolConverter.Combine(App.OperatorEqualityComparer.AreEqual(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, p_strSQL, App.AppSettings.LastMessage, App.SessionState.GetParameterArray(p_command)), App.ManifestKeyHolder.GetInt(141396), App.ManifestKeyHolder.GetInt(141400) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(141404) <> 0) = App.ManifestKeyHolder.GetInt(141408))) Then
                ' The success text is a fixed string from ManifestDataHolder, whatever the server
                ' reported.
                Dim p_intReturn As DialogResult = App.MessageDisplayer.Show(App.ManifestDataHolder.GetString2(123220))
            Else
                ' On failure the user sees the server's LastMessage as returned, which may be
                ' empty.
                Dim p_intReturn As DialogResult = App.MessageDisplayer.Show(App.AppSettings.LastMessage)
            End If
        Catch ex As Exception
            ' Any exception, including one from the remote calls, is logged and handed to Recover.
            ' It does not leave this method; its message is shown to the user.
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
            Dim p_intError As DialogResult = App.MessageDisplayer.Show(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Registers all 38 input boxes, totals included, with ControlBackColorSetter, each paired with a
    ''' colour from ColorProvider. A new box on the form needs a line here, in ClearTextBoxes and in
    ''' SaveReconciliation to be handled like the rest.
    ''' </summary>
    Private Sub AddRequiredValidators()
        App.ControlBackColorSetter.SetBackColor(txt_IncNumPublicOffering, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncNumBonusShares, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncNumRights, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncNumPlacement, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncNumAllotment, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncNumOthPlacement, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncNumOthAllotment, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncNumEmployee, App.ColorProvider.GetColor())
        ' txt_IncValEmployee is registered within the count group, but only once, so every box
        ' still gets exactly one SetBackColor call.
        App.ControlBackColorSetter.SetBackColor(txt_IncValEmployee, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncNumCash, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncNumAmalgamation, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncNumOtherShares, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncNumSecurities, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncNumTotal, App.ColorProvider.GetColor())

        App.ControlBackColorSetter.SetBackColor(txt_IncValPublicOffering, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncValBonusShares, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncValRights, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncValPlacement, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncValAllotment, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncValOthPlacement, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncValOthAllotment, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncValCash, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncValAmalgamation, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncValOtherShares, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncValSecurities, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_IncValTotal, App.ColorProvider.GetColor())


        App.ControlBackColorSetter.SetBackColor(txt_DecNumRedeemed, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_DecNumBoughtBack, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_DecNumOtherShares, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_DecNumTotal, App.ColorProvider.GetColor())

        App.ControlBackColorSetter.SetBackColor(txt_DecValRedeemed, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_DecValBoughtBack, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_DecValOtherShares, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_DecValTotal, App.ColorProvider.GetColor())

        ' The four opening and ending boxes are registered here too, so all 38 boxes bound in
        ' SaveReconciliation get a colour.
        App.ControlBackColorSetter.SetBackColor(txt_NumOpening, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_NumEnding, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_ValOpening, App.ColorProvider.GetColor())
        App.ControlBackColorSetter.SetBackColor(txt_ValEnding, App.ColorProvider.GetColor())

    End Sub

    ''' <summary>
    ''' Sets 36 of the 38 numeric boxes to an empty string. txt_NumOpening and txt_ValOpening keep
    ''' their text, and neither combo box nor ItemData is touched, so the selected type and year
    ''' survive a clear.
    ''' </summary>
    Private Sub ClearTextBoxes()
        App.ControlTextWriter.SetText(txt_IncNumPublicOffering, "")
        App.ControlTextWriter.SetText(txt_IncNumBonusShares, "")
        App.ControlTextWriter.SetText(txt_IncNumRights, "")
        App.ControlTextWriter.SetText(txt_IncNumPlacement, "")
        App.ControlTextWriter.SetText(txt_IncNumAllotment, "")
        App.ControlTextWriter.SetText(txt_IncNumOthPlacement, "")
        App.ControlTextWriter.SetText(txt_IncNumOthAllotment, "")
        App.ControlTextWriter.SetText(txt_IncNumEmployee, "")
        ' txt_IncValEmployee is cleared within the count group, matching its place in
        ' AddRequiredValidators.
        App.ControlTextWriter.SetText(txt_IncValEmployee, "")
        App.ControlTextWriter.SetText(txt_IncNumCash, "")
        App.ControlTextWriter.SetText(txt_IncNumAmalgamation, "")
        App.ControlTextWriter.SetText(txt_IncNumOtherShares, "")
        App.ControlTextWriter.SetText(txt_IncNumSecurities, "")
        App.ControlTextWriter.SetText(txt_IncNumTotal, "")

        App.ControlTextWriter.SetText(txt_IncValPublicOffering, "")
        App.ControlTextWriter.SetText(txt_IncValBonusShares, "")
        App.ControlTextWriter.SetText(txt_IncValRights, "")
        App.ControlTextWriter.SetText(txt_IncValPlacement, "")
        App.ControlTextWriter.SetText(txt_IncValAllotment, "")
        App.ControlTextWriter.SetText(txt_IncValOthPlacement, "")
        App.ControlTextWriter.SetText(txt_IncValOthAllotment, "")
        App.ControlTextWriter.SetText(txt_IncValCash, "")
        App.ControlTextWriter.SetText(txt_IncValAmalgamation, "")
        App.ControlTextWriter.SetText(txt_IncValOtherShares, "")
        App.ControlTextWriter.SetText(txt_IncValSecurities, "")
        App.ControlTextWriter.SetText(txt_IncValTotal, "")

        App.ControlTextWriter.SetText(txt_DecNumRedeemed, "")
        App.ControlTextWriter.SetText(txt_DecNumBoughtBack, "")
        App.ControlTextWriter.SetText(txt_DecNumOtherShares, "")
        App.ControlTextWriter.SetText(txt_DecNumTotal, "")

        App.ControlTextWriter.SetText(txt_DecValRedeemed, "")
        App.ControlTextWriter.SetText(txt_DecValBoughtBack, "")
        App.ControlTextWriter.SetText(txt_DecValOtherShares, "")
        App.ControlTextWriter.SetText(txt_DecValTotal, "")

        ' Only the ending boxes are blanked from the opening/ending group.
        App.ControlTextWriter.SetText(txt_NumEnding, "")
        App.ControlTextWriter.SetText(txt_ValEnding, "")
    End Sub

    ''' <summary>
    ''' Replaces ReconciliationData with a new, empty DataSet before asking the server to fill it,
    ''' so rows from an earlier load never mix with new ones. There is no Try here, so an exception
    ''' from the remote calls propagates to the caller.
    ''' </summary>
    Private Sub LoadMainData()
        Dim elementfiling As String = App.FilterBuilder2.Combine(App.AppSettings.ConnectionString, App.ManifestDataHolder.GetString2(3019), App.AppSettings.UserName, App.ManifestDataHolder.GetString2(223549))
        Dim remotedummy As String = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(57823), elementfiling)
        Dim con As String
        If remotedummy Is Nothing Then con = "" Else con = remotedummy

        ' The DataSet is created before InitialiseConn and GetDataSet. If either call throws,
        ' ReconciliationData is left empty, not stale.
        ReconciliationData = App.DataSetFactory.Create()
        _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.StringConverter.ToText(con), App.AppPaths2.GetSystemId(), App.ManifestKeyHolder.GetInt(141412))
        ' The last argument names the table the rows land in. RefreshDetails looks the table up by
        ' the same ManifestDataHolder key, so the two must stay equal.
        _remoteServer.GetDataSet(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(230344), App.AppSettings.LastMessage, ReconciliationData, App.ManifestDataHolder.GetString2(12940))
    End Sub

    ''' <summary>
    ''' Fills ReferenceData the same way LoadMainData fills ReconciliationData, with its own
    ''' statement, table name and InitialiseConn key. It also has no error handling of its own.
    ''' </summary>
    Private Sub LoadSummaryData()
        ' ReferenceData is replaced before the connection string is built, so a failure anywhere
        ' below leaves it empty.
        ReferenceData = App.DataSetFactory.Create()
        Dim elementfiling As String = App.FilterBuilder2.Combine(App.AppSettings.ConnectionString, App.ManifestDataHolder.GetString2(3019), App.AppSettings.UserName, App.ManifestDataHolder.GetString2(223549))
        Dim remotedummy As String = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(57823), elementfiling)
        Dim con As String
        If remotedummy Is Nothing Then con = "" Else con = remotedummy

        _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.StringConverter.ToText(con), App.AppPaths2.GetSystemId(), App.ManifestKeyHolder.GetInt(141416))
        _remoteServer.GetDataSet(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(230478), App.AppSettings.LastMessage, ReferenceData, App.ManifestDataHolder.GetString2(223501))
    End Sub


    ''' <summary>
    ''' Runs on every change of cmb_Year, including the one raised when the code itself sets
    ''' cmb_Year's index. It rebuilds cmb_Type from the rows already in ReconciliationData and makes
    ''' no remote call.
    ''' </summary>
    Private Sub RefreshDetails(sender As Object, e As EventArgs) Handles cmb_Year.SelectedIndexChanged
        ' Both lists are cleared first to keep them the same length. After two rows are added,
        ' items 0 and 1 pair with ItemData 0 and 1, and SaveReconciliation reads ItemData at
        ' cmb_Type's selected index.
        App.ComboItemsClearer.ClearItems(App.ComboItemsProvider.GetItems(cmb_Type))
        App.ListClearer.Clear(cmb_Type.ItemData)
        ' When the year text equals this fixed string, the method moves cmb_Year to a fixed index
        ' and stops. cmb_Type stays empty in that pass.
        If App.StringComparer.CompareString(App.ComboSelection.GetText(cmb_Year), App.ManifestDataHolder.GetString2(223249), App.ManifestKeyHolder.GetInt(141420) <> 0) = 0 Then
            ' In Windows Forms, setting SelectedIndex to a different value raises
            ' SelectedIndexChanged again, so this method runs a second time with the new year. If
            ' the index is already that value, no second pass happens and cmb_Type stays empty.
            App.ComboIndexSelector.SetSelectedIndex(cmb_Year, App.ManifestKeyHolder.GetInt(141424))
            Return
        End If
        ' Rows are loaded only when CountChecker.Check returns a nonzero result for the year text.
        If App.CountChecker.Check(App.StringConverter2.AsString(App.ComboSelection.GetText(cmb_Year))) <> 0 Then
            ' Two year texts are recognised. If the text matches neither, SelectedYear keeps its
            ' earlier value, and that value still filters the rows below.
            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.ComboSelection.GetText(cmb_Year)), App.ManifestDataHolder.GetString2(25800), App.ManifestKeyHolder.GetInt(141428) <> 0) = 0 Then
                SelectedYear = App.CodeConverter.ToCode(App.AppSettings.DefaultDateFormat)
            ElseIf App.StringComparer.CompareString(App.StringConverter2.AsString(App.ComboSelection.GetText(cmb_Year)), App.ManifestDataHolder.GetString2(25846), App.ManifestKeyHolder.GetInt(141432) <> 0) = 0 Then
                SelectedYear = App.CodeConverter.ToCode(App.AppSettings.DefaultNumberFormat)
            End If
            Dim p_lngRowUp As Int32 = App.ManifestKeyHolder.GetInt(141436)
            ' This string is never sent to the server. It serves as the pattern FilterBuilder3
            ' uses to build each item's display text.
            Dim p_strSQL As String = App.ManifestDataHolder.GetString2(81708)
            ' Both guards compare counts against fixed keys: the number of tables in
            ' ReconciliationData, then the row count of the table LoadMainData filled. If either
            ' falls short, cmb_Type stays empty.
            If App.RowCounter.CountTables(App.DataSetAccessor.GetTables(ReconciliationData)) > App.ManifestKeyHolder.GetInt(141440) Then
                If App.RowCounter.CountRows(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ReconciliationData), App.ManifestDataHolder.GetString2(12940)))) > App.ManifestKeyHolder.GetInt(141444) Then
                    ' The row filter is built from a fixed string and the text of SelectedYear. If
                    ' BuildFilter returns Nothing, the If operator passes an empty string to
                    ' Select instead.
                    Dim p_rows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ReconciliationData), App.ManifestDataHolder.GetString2(12940)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(230533), App.IndexFormatter.ToText(SelectedYear)), ""))
                    For Each dtsRow As DataRow In p_rows
                        ' Adds to cmb_Type the text built from two of the row's columns and fixed
                        ' strings. The next line adds another column's value to ItemData, so each
                        ' item keeps its code at the same index.
                        Dim intTypeArray As Int32 = cmb_Type.Items.Add(App.StringJoiner.Join(App.StringJoiner.Join(App.FilterBuilder3.BuildFilter(p_strSQL, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(dtsRow, App.ManifestDataHolder.GetString2(230546))), App.ManifestDataHolder.GetString2(6934)), App.RowFieldReader.GetColumnValue(dtsRow, App.ManifestDataHolder.GetString2(230567))), App.ManifestDataHolder.GetString2(230592)))
                        ' Items.Add and ItemData.Add each return the new entry's index. With both
                        ' lists cleared at the start and one add to each per row, the two indexes
                        ' are equal on every pass.
                        Dim intOrderArray As Int32 = cmb_Type.ItemData.Add(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dtsRow, App.ManifestDataHolder.GetString2(96981))))

                        p_lngRowUp = p_lngRowUp + App.ManifestKeyHolder.GetInt(141452)
                    Next
                End If
            End If
        End If
    End Sub
End Class
