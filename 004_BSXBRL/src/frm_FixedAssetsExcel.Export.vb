Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Partial Public Class frm_FixedAssetsExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates a code-list value and returns the flag that ApplyCellFormatting tests. A plain
    ''' value is checked against one stored regular expression. A value containing the stored
    ''' separator text is split, and each part is checked. An accepted early case skips the pattern
    ''' entirely. isValid starts as False, the Boolean default, and keeps it on every path that does
    ''' not set it.
    ''' </summary>
    Private Function IsValidCodeList(ByVal sValue As String) As Boolean
        Dim isValid As Boolean
        ' And binds tighter than Or in VB, so this reads (length equals one looked-up count And
        ' the string comparison result equals a looked-up value) Or (length equals another count).
        ' And and Or evaluate every operand, so GetLength and CompareString both run even when the
        ' first test already decides the result.
        If AppHelpers.CountChecker.GetLength(AppHelpers.StringConverter2.AsString(sValue)) = AppHelpers.EnumLookup.GetInt(289612) And AppHelpers.StringComparer.CompareString(sValue, AppHelpers.ManifestDataHolder.GetString2(6934), AppHelpers.EnumLookup.GetInt(289616) <> 0) = AppHelpers.EnumLookup.GetInt(289620) Or AppHelpers.CountChecker.GetLength(AppHelpers.StringConverter2.AsString(sValue)) = AppHelpers.EnumLookup.GetInt(289624) Then
            isValid = AppHelpers.EnumLookup.GetInt(289628) <> 0
        Else
            ' Exceptions from building the regex, splitting or matching fall into the empty Catch.
            ' The method then returns whatever isValid holds, which is still False unless the loop
            ' had already finished.
            Try
                Dim values() As String
                ' The pattern is rebuilt from its stored text on every call. The same Regex object
                ' then serves the single-value match and every part of a split value.
                Dim mPattern As Regex = AppHelpers.RegexFactory.CreateRegex(AppHelpers.ManifestDataHolder.GetString2(49896))
                ' The same stored text (key 4555) decides whether to split here and also separates
                ' the values in the statements built by ExportSummaryRow and
                ' ExportSpreadsheetCells.
                If AppHelpers.StringMatcher.Contains(sValue, AppHelpers.ManifestDataHolder.GetString2(4555)) Then
                    ' The separator array's size and the single index filled both come from
                    ' lookups, and the split character is produced from its numeric code by ChrW.
                    Dim separators(AppHelpers.EnumLookup.GetInt(289632) - 1) As Char
                    separators(AppHelpers.EnumLookup.GetInt(289636)) = ChrW(AppHelpers.EnumLookup.GetInt(289640))
                    values = AppHelpers.StringSplitter2.Split(sValue, separators)
                Else
                    ' Without the separator, the whole value gets one pattern match and the result
                    ' is returned at once, so the length check and loop below only ever see split
                    ' values.
                    Return AppHelpers.BoolParser.ToBoolean(AppHelpers.StringOps.IsMatch(mPattern, sValue))
                End If

                ' Check other values
                If values.Length > AppHelpers.EnumLookup.GetInt(289644) Then
                    ' Checks the split parts from a looked-up start index up to the last element.
                    ' The first part that fails the pattern ends the method with a fixed result.
                    ' isValid is assigned only after every part in that range has matched. If the
                    ' split yields no more parts than the looked-up threshold, the loop is skipped
                    ' and isValid stays False.
                    For i As Integer = AppHelpers.EnumLookup.GetInt(289652) To values.Length - AppHelpers.EnumLookup.GetInt(289648) Step AppHelpers.EnumLookup.GetInt(289660)
                        If Not AppHelpers.BoolParser.ToBoolean(AppHelpers.StringOps.IsMatch(mPattern, values(i))) Then
                            Return AppHelpers.EnumLookup.GetInt(289656) <> 0
                        End If
                    Next
                    isValid = AppHelpers.EnumLookup.GetInt(289664) <> 0
                End If

            Catch ex As Exception
            End Try
        End If
        Return isValid
    End Function

    ''' <summary>
    ''' Follows IsValidCodeList step for step, with the same early-accept test, the same separator
    ''' text and the same split-and-loop flow. It differs only in the stored pattern (key 49915) and
    ''' its own lookup keys. A change to the splitting or threshold logic must be made in both
    ''' methods to keep code and name cells judged alike.
    ''' </summary>
    Private Function IsValidNameList(ByVal s As String) As Boolean
        Dim isValid As Boolean
        ' As in IsValidCodeList, And groups before Or and every operand is evaluated. The length
        ' and comparison lookups here are separate keys, so the two methods can diverge without
        ' any visible change in this code.
        If AppHelpers.CountChecker.GetLength(AppHelpers.StringConverter2.AsString(s)) = AppHelpers.EnumLookup.GetInt(289668) And AppHelpers.StringComparer.CompareString(s, AppHelpers.ManifestDataHolder.GetString2(6934), AppHelpers.EnumLookup.GetInt(289672) <> 0) = AppHelpers.EnumLookup.GetInt(289676) Or AppHelpers.CountChecker.GetLength(AppHelpers.StringConverter2.AsString(s)) = AppHelpers.EnumLookup.GetInt(289680) Then
            isValid = AppHelpers.EnumLookup.GetInt(289684) <> 0
        Else
            Try
                Dim values() As String
                Dim mPattern As Regex = AppHelpers.RegexFactory.CreateRegex(AppHelpers.ManifestDataHolder.GetString2(49915))
                If AppHelpers.StringMatcher.Contains(s, AppHelpers.ManifestDataHolder.GetString2(4555)) Then
                    Dim separators(AppHelpers.EnumLookup.GetInt(289688) - 1) As Char
                    separators(AppHelpers.EnumLookup.GetInt(289692)) = ChrW(AppHelpers.EnumLookup.GetInt(289696))
                    values = AppHelpers.StringSplitter2.Split(s, separators)
                Else
                    ' An unsplit name is matched whole and returned directly. Only values
                    ' containing the separator reach the loop.
                    Return AppHelpers.BoolParser.ToBoolean(AppHelpers.StringOps.IsMatch(mPattern, s))
                End If

                ' Check other values
                If values.Length > AppHelpers.EnumLookup.GetInt(289700) Then
                    ' Each part in range must match the name pattern. One failure returns at once,
                    ' and isValid is set only when the loop finishes.
                    For i As Integer = AppHelpers.EnumLookup.GetInt(289708) To values.Length - AppHelpers.EnumLookup.GetInt(289704) Step AppHelpers.EnumLookup.GetInt(289716)
                        If Not AppHelpers.BoolParser.ToBoolean(AppHelpers.StringOps.IsMatch(mPattern, values(i))) Then
                            Return AppHelpers.EnumLookup.GetInt(289712) <> 0
                        End If
                    Next
                    isValid = AppHelpers.EnumLookup.GetInt(289720) <> 0
                End If

            Catch ex As Exception
            End Try
        End If
        Return isValid
    End Function

    ''' <summary>
    ''' Builds a regex from stored pattern 49936 on each call and reports whether FromValue matches.
    ''' ApplyCellFormatting uses it for the main, spreadsheet-control and Excel_AI cells when
    ''' ColumnCount is not one of the two code-list values.
    ''' </summary>
    Private Function MatchesSheetPattern(ByVal FromValue As String) As Boolean
        Return AppHelpers.BoolParser.ToBoolean(AppHelpers.StringOps.IsMatch(AppHelpers.RegexFactory.CreateRegex(AppHelpers.ManifestDataHolder.GetString2(49936)), FromValue))
    End Function

    ''' <summary>
    ''' Same approach as MatchesSheetPattern with stored pattern 50092. ApplyCellFormatting uses it
    ''' only for the row group (or column letters) that the code-list path checks with
    ''' IsValidNameList.
    ''' </summary>
    Private Function MatchesSummaryPattern(ByVal FromValue As String) As Boolean
        Return AppHelpers.BoolParser.ToBoolean(AppHelpers.StringOps.IsMatch(AppHelpers.RegexFactory.CreateRegex(AppHelpers.ManifestDataHolder.GetString2(50092)), FromValue))
    End Function

    ''' <summary>
    ''' Inserts one asset row taken from lList through oRS. The command text depends on AiCheckBox.
    ''' Values are added as OleDb parameters on the form-level Command. When AiCheckBox is ticked,
    ''' the method also adds this row's figures to the Depreciation, Balance and Rate totals that
    ''' ExportSummaryRow writes out later.
    ''' </summary>
    Private Function ExportFixedAssets(ByVal oRS As RemoteClass.RemoteServer, ByVal lList As ArrayList) As Integer
        Dim iResult As Integer

        Try

            ' Command is a form-level field and a new one is created on every call. The Finally
            ' block closes it and sets it to Nothing, so parameters from an earlier row never
            ' carry over.
            Command = AppHelpers.CommandFactory.Create()
            Dim strSqlCmd As String = ""
            ' Exactly one of the two branches runs, because the second tests the negation of the
            ' first. Both start from the same prefix and FilePath and differ only in the stored
            ' statement fragment, so the AI variant expects the extra parameters added further
            ' down.
            If AppHelpers.CheckBoxStateReader.IsChecked(AiCheckBox) Then

                strSqlCmd = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(50254), FilePath, AppHelpers.ManifestDataHolder.GetString2(415051))

            ElseIf Not AppHelpers.CheckBoxStateReader.IsChecked(AiCheckBox) Then

                strSqlCmd = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(50254), FilePath, AppHelpers.ManifestDataHolder.GetString2(416173))

            End If

            ' Timeout and command type are set before any parameter is attached. Both values come
            ' from lookups.
            AppHelpers.CommandTimeoutSetter.SetTimeout(Command, AppHelpers.EnumLookup.GetInt(289724))
            AppHelpers.CommandTypeSetter.SetType(Command, CType(AppHelpers.EnumLookup.GetInt(289728), CommandType))

            ' set the parameter values
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(45816), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289732))), CType(AppHelpers.EnumLookup.GetInt(289736), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289740), ParameterDirection))
            ' OleDb binds these parameters by position, so the order of the AddCommandParameter
            ' calls must match the placeholders in strSqlCmd. A few values are passed as ToKey
            ' returns them; the rest also go through NumberConverter.Format.
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(45839), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289744))), CType(AppHelpers.EnumLookup.GetInt(289748), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289752), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(46634), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289756)))), CType(AppHelpers.EnumLookup.GetInt(289760), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289764), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(46671), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289768)))), CType(AppHelpers.EnumLookup.GetInt(289772), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289776), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(46756), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289780)))), CType(AppHelpers.EnumLookup.GetInt(289784), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289788), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(46818), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289792)))), CType(AppHelpers.EnumLookup.GetInt(289796), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289800), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(46857), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289804)))), CType(AppHelpers.EnumLookup.GetInt(289808), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289812), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(46977), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289816)))), CType(AppHelpers.EnumLookup.GetInt(289820), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289824), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(47103), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289828)))), CType(AppHelpers.EnumLookup.GetInt(289832), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289836), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(47251), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289840)))), CType(AppHelpers.EnumLookup.GetInt(289844), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289848), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(47652), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289852)))), CType(AppHelpers.EnumLookup.GetInt(289856), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289860), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(47625), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289864)))), CType(AppHelpers.EnumLookup.GetInt(289868), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289872), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(47685), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289876)))), CType(AppHelpers.EnumLookup.GetInt(289880), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289884), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(47778), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289888)))), CType(AppHelpers.EnumLookup.GetInt(289892), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289896), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(45762), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289900)))), CType(AppHelpers.EnumLookup.GetInt(289904), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289908), ParameterDirection))
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(45787), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289912))), CType(AppHelpers.EnumLookup.GetInt(289916), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289920), ParameterDirection))
            ' AppSettings.Original is the same for every row. It is the value that
            ' ExportSummaryRow writes into its own statement text.
            Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(53881), AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Original), CType(AppHelpers.EnumLookup.GetInt(289924), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289928), ParameterDirection))

            ' The AI-only parameters are appended after the common ones, so they bind to the last
            ' placeholders of the AI statement fragment.
            If AppHelpers.CheckBoxStateReader.IsChecked(AiCheckBox) Then
                Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(47385), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289932)))), CType(AppHelpers.EnumLookup.GetInt(289936), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289940), ParameterDirection))
                Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(47457), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289944)))), CType(AppHelpers.EnumLookup.GetInt(289948), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289952), ParameterDirection))
                Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(47531), AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289956)))), CType(AppHelpers.EnumLookup.GetInt(289960), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289964), ParameterDirection))
                ' This parameter carries a fixed stored string rather than a value from lList.
                Me.AddCommandParameter(Command, AppHelpers.ManifestDataHolder.GetString2(45859), AppHelpers.ManifestDataHolder.GetString2(44227), CType(AppHelpers.EnumLookup.GetInt(289968), OleDbType), CType(AppHelpers.EnumLookup.GetInt(289972), ParameterDirection))

                ' These running totals live on the form and accumulate across calls. Each row adds
                ' its own item values, and ExportSummaryRow reads the sums afterwards.
                Try
                    ' The three additions run in order with no rollback. For example, if the
                    ' Balance item cannot be converted, Depreciation has already grown while
                    ' Balance and Rate have not.
                    Depreciation += AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289976))))
                    Balance += AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289980))))
                    Rate += AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(289984))))

                Catch ex As Exception
                    ' The conversion error is only shown. The parameters were added before this
                    ' block, so the insert below still runs for this row.
                    Dim dResult As DialogResult
                    dResult = AppHelpers.MessageDisplayer.Show(AppHelpers.ManifestDataHolder.GetString2(53892))
                End Try

            End If

            ' do the insert
            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.CompareValues(oRS.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, strSqlCmd, AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetParameters(Command)), AppHelpers.EnumLookup.GetInt(289988), AppHelpers.EnumLookup.GetInt(289992) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(289996) <> 0) = AppHelpers.EnumLookup.GetInt(290000))) Then
                ' The insert takes its parameters from Command through SessionState.GetParameters.
                ' The message is shown unless the call's result equals the looked-up value and the
                ' ConnectionStatus comparison gives the expected result. The text shown is
                ' AppSettings.ConnectionStatus itself.
                Dim dResult As DialogResult
                dResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
            End If

            Dim reccount As Integer
            reccount = AppHelpers.ListIndexer.IndexOf(Items, AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(lList, AppHelpers.EnumLookup.GetInt(290004)))))

        Catch exception As Exception
            ' Any failure in building or running the command ends here with a formatted message.
            ' Nothing is rethrown, so the caller gets the same return value as on success.
            Dim dResult As MsgBoxResult
            dResult = MsgBox(AppHelpers.ExceptionFormatter.FormatMessage(exception), CType(AppHelpers.EnumLookup.GetInt(290008), MsgBoxStyle))
        Finally
            ' Runs on success and on failure alike, so the shared Command field is always released
            ' before the next row creates a new one.
            If Command IsNot Nothing Then
                AppHelpers.CommandDisposer.Close(Command)
                Command = Nothing
            End If
        End Try
        ' iResult is never assigned in this method, so the function returns 0, the Integer
        ' default, on every path.
        Return iResult
    End Function

    ''' <summary>
    ''' Creates an OleDb parameter from name and value, sets its type and direction, and appends it
    ''' to oComm's parameter list. The position at which it is appended is what binds it to the
    ''' statement.
    ''' </summary>
    Private Sub AddCommandParameter(ByRef oComm As OleDbCommand, ByVal strName As String, ByVal oValue As Object, ByVal oType As OleDbType, Optional ByVal oDirection As ParameterDirection = ParameterDirection.Input)
        Try

            ' A Nothing command is skipped silently, so no parameter is added and no message
            ' appears.
            If Not oComm Is Nothing Then

                ' The value is stored as given. The type set next tells the provider how to send
                ' it.
                Dim oParam As OleDbParameter = AppHelpers.ParameterFactory.Create(strName, oValue)
                AppHelpers.ParameterTypeSetter.SetType(oParam, oType)
                AppHelpers.ParameterDirectionSetter.SetDirection(oParam, oDirection)
                ' The returned parameter is not used further. Adding it to the collection is the
                ' effect that matters.
                Dim oAdded As OleDbParameter = AppHelpers.ParameterAdder.Add(AppHelpers.CommandAccessor.GetParameters(oComm), oParam)

            End If
        Catch ex As Exception
            ' The error is shown and swallowed. The caller carries on, so its command then has one
            ' parameter fewer than its statement expects.
            Dim dResult As MsgBoxResult
            dResult = MsgBox(AppHelpers.ExceptionFormatter.FormatMessage(ex), CType(AppHelpers.EnumLookup.GetInt(290012), MsgBoxStyle))

        End Try
    End Sub

    ''' <summary>
    ''' Writes one summary statement whose values are placed directly in the SQL text, with no
    ''' parameters. The values are the numbers shown in the form's total labels,
    ''' AppSettings.Original, and the Depreciation, Balance and Rate sums built up by
    ''' ExportFixedAssets. It therefore reflects only the rows exported before it is called.
    ''' </summary>
    Private Sub ExportSummaryRow(ByVal oRs As RemoteClass.RemoteServer)
        Try
            ' The array size and every slot index come from lookups. A slot index outside the size
            ' throws, which the Catch below reports, and no statement is sent.
            Dim parts(AppHelpers.EnumLookup.GetInt(290016) - 1) As String
            ' The statement opens with the same stored prefix and FilePath that ExportFixedAssets
            ' passes to BuildFilter, followed by this statement's own fragment.
            parts(AppHelpers.EnumLookup.GetInt(290020)) = AppHelpers.ManifestDataHolder.GetString2(50254)
            parts(AppHelpers.EnumLookup.GetInt(290024)) = FilePath
            parts(AppHelpers.EnumLookup.GetInt(290028)) = AppHelpers.ManifestDataHolder.GetString2(417191)
            ' Each label's text passes through NumberConverter.Format and is written with
            ' InvariantCulture. A numeric value then gets the same text whatever the user's
            ' regional settings, and the stored separator goes between consecutive values.
            parts(AppHelpers.EnumLookup.GetInt(290032)) = AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(Label23)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290036)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290040)) = AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(Label22)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290044)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290048)) = AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(Label21)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290052)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290056)) = AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(Label20)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290060)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290064)) = AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(Label19)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290068)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290072)) = AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(Label18)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290076)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290080)) = AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(Label17)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290084)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290088)) = AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(Label16)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290092)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290096)) = AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(Label15)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290100)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            ' The labels do not follow their numbering: Label23 down to Label15 come first, then
            ' Label27, Label28 and Label29. This slot order, not the label names, must match the
            ' columns the statement expects.
            parts(AppHelpers.EnumLookup.GetInt(290104)) = AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(Label27)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290108)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290112)) = AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(Label28)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290116)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290120)) = AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(Label29)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            ' This fragment comes before AppSettings.Original, which is inserted as its own text
            ' without going through NumberConverter.Format.
            parts(AppHelpers.EnumLookup.GetInt(290124)) = AppHelpers.ManifestDataHolder.GetString2(55080)
            parts(AppHelpers.EnumLookup.GetInt(290128)) = AppHelpers.AppSettings.Original
            parts(AppHelpers.EnumLookup.GetInt(290132)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            ' The three sums are written even when AiCheckBox is not ticked. They then hold only
            ' what earlier calls added, because ExportFixedAssets adds to them only in the AI
            ' branch.
            parts(AppHelpers.EnumLookup.GetInt(290136)) = Depreciation.ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290140)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290144)) = Balance.ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290148)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290152)) = Rate.ToString(System.Globalization.CultureInfo.InvariantCulture)
            parts(AppHelpers.EnumLookup.GetInt(290156)) = AppHelpers.ManifestDataHolder.GetString2(43345)
            ' The parts are joined in index order into a single statement, so the looked-up
            ' indices decide the final order of values.
            Dim strSqlCmd As String = AppHelpers.ArrayJoiner.JoinValues(parts)

            ' Nothing is passed for parameters because every value is already in the text. On a
            ' failed check, ConnectionStatus is shown as the message.
            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.CompareValues(oRs.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, strSqlCmd, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(290160), AppHelpers.EnumLookup.GetInt(290164) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(290168) <> 0) = AppHelpers.EnumLookup.GetInt(290172))) Then
                Dim dResult As DialogResult
                dResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
            End If

        Catch ex As Exception
            Dim dResult As MsgBoxResult
            ' Errors from reading labels, formatting or executing are shown here. Nothing is
            ' rethrown.
            dResult = MsgBox(AppHelpers.ExceptionFormatter.FormatMessage(ex), CType(AppHelpers.EnumLookup.GetInt(290008), MsgBoxStyle))
        End Try
    End Sub

    ''' <summary>
    ''' Reads a fixed set of cells from AxSpreadsheet1's worksheet, passes each through
    ''' NormalizeCode, and places them in a single SQL statement with the stored separator between
    ''' them. That statement is closed with AppSettings.Current and run through oRs without
    ''' parameters.
    ''' </summary>
    Private Sub ExportSpreadsheetCells(ByVal oRs As RemoteClass.RemoteServer)
        Try
            Dim parts(AppHelpers.EnumLookup.GetInt(290176) - 1) As String
            parts(AppHelpers.EnumLookup.GetInt(290180)) = AppHelpers.ManifestDataHolder.GetString2(50254)
            parts(AppHelpers.EnumLookup.GetInt(290184)) = FilePath
            parts(AppHelpers.EnumLookup.GetInt(290188)) = AppHelpers.ManifestDataHolder.GetString2(417841)
            ' Each cell is addressed by a stored range string. System.Reflection.Missing.Value
            ' fills the optional second range argument, so only that one address is read. Its
            ' value is converted to text before NormalizeCode.
            parts(AppHelpers.EnumLookup.GetInt(290192)) = NormalizeCode(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.ManifestDataHolder.GetString2(43747), System.Reflection.Missing.Value))))
            parts(AppHelpers.EnumLookup.GetInt(290196)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290200)) = NormalizeCode(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.ManifestDataHolder.GetString2(418459), System.Reflection.Missing.Value))))
            parts(AppHelpers.EnumLookup.GetInt(290204)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290208)) = NormalizeCode(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.ManifestDataHolder.GetString2(418464), System.Reflection.Missing.Value))))
            parts(AppHelpers.EnumLookup.GetInt(290212)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290216)) = NormalizeCode(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.ManifestDataHolder.GetString2(44291), System.Reflection.Missing.Value))))
            parts(AppHelpers.EnumLookup.GetInt(290220)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290224)) = NormalizeCode(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.ManifestDataHolder.GetString2(418469), System.Reflection.Missing.Value))))
            parts(AppHelpers.EnumLookup.GetInt(290228)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290232)) = NormalizeCode(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.ManifestDataHolder.GetString2(43752), System.Reflection.Missing.Value))))
            parts(AppHelpers.EnumLookup.GetInt(290236)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290240)) = NormalizeCode(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.ManifestDataHolder.GetString2(418474), System.Reflection.Missing.Value))))
            parts(AppHelpers.EnumLookup.GetInt(290244)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290248)) = NormalizeCode(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.ManifestDataHolder.GetString2(418479), System.Reflection.Missing.Value))))
            parts(AppHelpers.EnumLookup.GetInt(290252)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290256)) = NormalizeCode(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.ManifestDataHolder.GetString2(44315), System.Reflection.Missing.Value))))
            parts(AppHelpers.EnumLookup.GetInt(290260)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290264)) = NormalizeCode(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.ManifestDataHolder.GetString2(418484), System.Reflection.Missing.Value))))
            parts(AppHelpers.EnumLookup.GetInt(290268)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            parts(AppHelpers.EnumLookup.GetInt(290272)) = NormalizeCode(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.ManifestDataHolder.GetString2(44345), System.Reflection.Missing.Value))))
            parts(AppHelpers.EnumLookup.GetInt(290276)) = AppHelpers.ManifestDataHolder.GetString2(4555)
            ' This is the last cell value in the list. The fragment that follows leads into
            ' AppSettings.Current, where ExportSummaryRow uses AppSettings.Original in the same
            ' position.
            parts(AppHelpers.EnumLookup.GetInt(290280)) = NormalizeCode(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.ManifestDataHolder.GetString2(1189), System.Reflection.Missing.Value))))
            parts(AppHelpers.EnumLookup.GetInt(290284)) = AppHelpers.ManifestDataHolder.GetString2(55080)
            parts(AppHelpers.EnumLookup.GetInt(290288)) = AppHelpers.AppSettings.Current
            parts(AppHelpers.EnumLookup.GetInt(290292)) = AppHelpers.ManifestDataHolder.GetString2(46171)
            ' Joins the slots in index order into one statement that carries every cell value
            ' inline.
            Dim strSqlCmd As String = AppHelpers.ArrayJoiner.JoinValues(parts)

            ' Uses the same success test as the other two exports. When it fails, the
            ' ConnectionStatus text is shown and the method simply ends.
            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.CompareValues(oRs.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, strSqlCmd, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(290296), AppHelpers.EnumLookup.GetInt(290300) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(290304) <> 0) = AppHelpers.EnumLookup.GetInt(290308))) Then
                Dim dResult As DialogResult
                dResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
            End If

        Catch ex As Exception
            Dim dResult As MsgBoxResult
            ' Any exception, including a failed cell read or an out-of-range slot, is reported
            ' with the same message style as in ExportSummaryRow and is not rethrown.
            dResult = MsgBox(AppHelpers.ExceptionFormatter.FormatMessage(ex), CType(AppHelpers.EnumLookup.GetInt(290008), MsgBoxStyle))
        End Try
    End Sub

End Class
