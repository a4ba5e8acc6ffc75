' Checks typed comment text against stored patterns and sends fixed-asset rows and a summary line
' to a remote server. IsValidIdList and IsValidAmountList split a comment on a single separator
' character and test every part against a regex, while IsClassCodeMatch and IsLocationMatch test
' the whole text with one pattern. ExecuteAssetReport builds one parameterized OleDb command per
' row from an ArrayList of values, sends it in serialized form, and records the row in _assetList.
' When AdditionsCheckBox is ticked it also adds three figures to _leftMargin, _depreciationTotal
' and _netTotal, which ExportAssetSummary later writes into its single joined text command. In
' this file those totals are only ever added to, so the summary reflects just the rows sent before
' it runs.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports App

Partial Public Class FrmfixedassetsExcel3
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Gives a fixed answer for input that passes the length and comparison test, otherwise checks
    ''' either the whole text or each separated part against a stored regex. If the split gives too
    ''' few parts, or an exception is caught, no Return runs and Visual Basic returns the default
    ''' False.
    ''' </summary>
    Private Function IsValidIdList(ByVal strComment As String) As Boolean
        ' VB's And binds tighter than Or, so this reads as (length test And comparison test) Or
        ' second length test. Neither operator short-circuits, so both length calls always run.
        If CountChecker.GetLength(StringConverter2.AsString(strComment)) = ManifestKeyHolder.GetInt(67556) And App.StringComparer.CompareString(strComment, ManifestDataHolder.GetString2(6934), ManifestKeyHolder.GetInt(67560) <> 0) = ManifestKeyHolder.GetInt(67564) Or CountChecker.GetLength(StringConverter2.AsString(strComment)) = ManifestKeyHolder.GetInt(67568) Then

            Return ManifestKeyHolder.GetInt(67572) <> 0
        Else
            Try
                Dim sarr() As String
                ' The pattern applies to each part alone, not to the joined list, so it should
                ' describe a single item.
                Dim Expression As Regex = RegexFactory.GetPattern(ManifestDataHolder.GetString2(49896))

                ' The same stored text is written between values in ExportAssetSummary; only text
                ' containing it goes down the split path.
                If StringMatcher.Contains(strComment, ManifestDataHolder.GetString2(4555)) Then

                    Dim StrSplit As String = strComment
                    ' VB array bounds are upper indexes, so the key minus one gives an array of
                    ' exactly that many elements; the next line fills one slot with the separator.
                    Dim separators(ManifestKeyHolder.GetInt(67576) - 1) As Char
                    separators(ManifestKeyHolder.GetInt(67580)) = ChrW(ManifestKeyHolder.GetInt(67584))
                    sarr = StringSplitter2.Split(StrSplit, separators)
                Else

                    ' Text without the marker is judged as one item, and the loop below never runs
                    ' for it.
                    Return BoolParser.Parse(StringOps.IsMatch(Expression, strComment))

                End If

                ' A split that yields no more parts than this threshold skips the loop and the
                ' function ends without a Return, giving False.
                If sarr.Length > ManifestKeyHolder.GetInt(67588) Then
                    ' Start, end offset and step all come from keys, so some parts at either end
                    ' or between steps may not be checked.
                    For i As Integer = ManifestKeyHolder.GetInt(67596) To sarr.Length - ManifestKeyHolder.GetInt(67592) Step ManifestKeyHolder.GetInt(67604)

                        ' The first part that fails the pattern ends the check, and the remaining
                        ' parts are not looked at.
                        If Not BoolParser.Parse(StringOps.IsMatch(Expression, sarr(i))) Then
                            Return ManifestKeyHolder.GetInt(67600) <> 0
                        End If
                    Next

                    ' Reached only when every part the loop visited matched.
                    Return ManifestKeyHolder.GetInt(67608) <> 0
                End If

            Catch ex As Exception

            End Try
        End If
    End Function

    ''' <summary>
    ''' Same steps as IsValidIdList, with a different stored pattern and its own key values for the
    ''' bounds, so changes to one are not reflected in the other.
    ''' </summary>
    Private Function IsValidAmountList(ByVal strComment As String) As Boolean
        If CountChecker.GetLength(StringConverter2.AsString(strComment)) = ManifestKeyHolder.GetInt(67612) And App.StringComparer.CompareString(strComment, ManifestDataHolder.GetString2(6934), ManifestKeyHolder.GetInt(67616) <> 0) = ManifestKeyHolder.GetInt(67620) Or CountChecker.GetLength(StringConverter2.AsString(strComment)) = ManifestKeyHolder.GetInt(67624) Then

            Return ManifestKeyHolder.GetInt(67628) <> 0
        Else
            Try
                Dim sarr() As String
                ' Each separated part must match this pattern on its own, so a single part that
                ' fails makes the whole list fail.
                Dim Expression As Regex = RegexFactory.GetPattern(ManifestDataHolder.GetString2(49915))

                If StringMatcher.Contains(strComment, ManifestDataHolder.GetString2(4555)) Then

                    Dim StrSplit As String = strComment
                    Dim separators(ManifestKeyHolder.GetInt(67632) - 1) As Char
                    separators(ManifestKeyHolder.GetInt(67636)) = ChrW(ManifestKeyHolder.GetInt(67640))
                    sarr = StringSplitter2.Split(StrSplit, separators)
                Else

                    Return BoolParser.Parse(StringOps.IsMatch(Expression, strComment))

                End If

                If sarr.Length > ManifestKeyHolder.GetInt(67644) Then
                    For i As Integer = ManifestKeyHolder.GetInt(67652) To sarr.Length - ManifestKeyHolder.GetInt(67648) Step ManifestKeyHolder.GetInt(67660)

                        If Not BoolParser.Parse(StringOps.IsMatch(Expression, sarr(i))) Then
                            Return ManifestKeyHolder.GetInt(67656) <> 0
                        End If
                    Next

                    Return ManifestKeyHolder.GetInt(67664) <> 0
                End If

            Catch ex As Exception

            End Try
        End If
    End Function

    ''' <summary>
    ''' Tests the whole input against one stored pattern with no split and no length shortcut; the
    ''' regex result is passed through BoolParser to give the Boolean.
    ''' </summary>
    Private Function IsClassCodeMatch(ByVal strComment As String) As Boolean
        Return BoolParser.Parse(StringOps.IsMatch(RegexFactory.GetPattern(ManifestDataHolder.GetString2(49936)), strComment))
    End Function

    ''' <summary>
    ''' Same single-pattern test as IsClassCodeMatch, with the location pattern.
    ''' </summary>
    Private Function IsLocationMatch(ByVal strComment As String) As Boolean
        Return BoolParser.Parse(StringOps.IsMatch(RegexFactory.GetPattern(ManifestDataHolder.GetString2(50092)), strComment))
    End Function

    ''' <summary>
    ''' Sends one asset row to the server as a parameterized command and appends one converted value
    ''' to _assetList. With AdditionsCheckBox ticked it also grows the running totals used by
    ''' ExportAssetSummary.
    ''' </summary>
    Private Function ExecuteAssetReport(ByVal server As RemoteClass.RemoteServer, ByVal assetValues As ArrayList) As Integer
        Dim isLoc As Integer = ManifestKeyHolder.GetInt(67668)

        ' The combo's selected index decides which application setting, converted to an integer,
        ' becomes isLoc; that value is passed as a parameter below.
        If ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = ManifestKeyHolder.GetInt(67672) Then
            isLoc = CodeConverter.ToInteger(AppSettings.DefaultNumberFormat)
        Else
            isLoc = CodeConverter.ToInteger(AppSettings.DefaultDateFormat)
        End If

        Try

            ' A fresh command is made for every row and always disposed in Finally, so no
            ' parameters carry over from the previous row.
            _dbCommand = CommandFactory.CreateCommand()

            Dim StrQuery As String

            ' Both query texts share the same leading stored text and _assetKey and differ only in
            ' the tail, which pairs with the extra parameters added later when the box is ticked.
            If CheckBoxStateReader.IsChecked(AdditionsCheckBox) Then
                StrQuery = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(50254), _assetKey, ManifestDataHolder.GetString2(62520))
            ElseIf Not CheckBoxStateReader.IsChecked(AdditionsCheckBox) Then
                StrQuery = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(50254), _assetKey, ManifestDataHolder.GetString2(64092))
            End If

            ' Timeout and command type are set before any parameters are added and before the
            ' command is serialized for sending.
            Call CommandTimeoutSetter.SetTimeout(_dbCommand, ManifestKeyHolder.GetInt(67676))
            Call CommandTypeSetter.SetCommandType(_dbCommand, ManifestKeyHolder.GetInt(67680))

            ' OleDb binds parameters by position, not by name, so the order of these AddParameter
            ' calls has to match the placeholders in the query text. The first two values are only
            ' key-converted; the later ones also go through NumberConverter.Format.
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(45816), KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67684))), ManifestKeyHolder.GetInt(67688), ManifestKeyHolder.GetInt(67692))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(45839), KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67696))), ManifestKeyHolder.GetInt(67700), ManifestKeyHolder.GetInt(67704))

            ' Each numeric field is read from assetValues by index and converted. An exception
            ' here goes to the outer Catch, which skips both the send and the _assetList entry for
            ' this row.
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(46634), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67708)))), ManifestKeyHolder.GetInt(67712), ManifestKeyHolder.GetInt(67716))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(46671), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67720)))), ManifestKeyHolder.GetInt(67724), ManifestKeyHolder.GetInt(67728))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(46756), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67732)))), ManifestKeyHolder.GetInt(67736), ManifestKeyHolder.GetInt(67740))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(53707), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67744)))), ManifestKeyHolder.GetInt(67748), ManifestKeyHolder.GetInt(67752))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(53732), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67756)))), ManifestKeyHolder.GetInt(67760), ManifestKeyHolder.GetInt(67764))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(53761), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67768)))), ManifestKeyHolder.GetInt(67772), ManifestKeyHolder.GetInt(67776))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(53794), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67780)))), ManifestKeyHolder.GetInt(67784), ManifestKeyHolder.GetInt(67788))

            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(53831), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67792)))), ManifestKeyHolder.GetInt(67796), ManifestKeyHolder.GetInt(67800))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(46818), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67804)))), ManifestKeyHolder.GetInt(67808), ManifestKeyHolder.GetInt(67812))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(46857), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67816)))), ManifestKeyHolder.GetInt(67820), ManifestKeyHolder.GetInt(67824))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(46977), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67828)))), ManifestKeyHolder.GetInt(67832), ManifestKeyHolder.GetInt(67836))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(47103), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67840)))), ManifestKeyHolder.GetInt(67844), ManifestKeyHolder.GetInt(67848))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(47251), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67852)))), ManifestKeyHolder.GetInt(67856), ManifestKeyHolder.GetInt(67860))

            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(53862), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67864)))), ManifestKeyHolder.GetInt(67868), ManifestKeyHolder.GetInt(67872))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(47652), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67876)))), ManifestKeyHolder.GetInt(67880), ManifestKeyHolder.GetInt(67884))


            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(47625), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67888)))), ManifestKeyHolder.GetInt(67892), ManifestKeyHolder.GetInt(67896))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(47685), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67900)))), ManifestKeyHolder.GetInt(67904), ManifestKeyHolder.GetInt(67908))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(47778), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67912)))), ManifestKeyHolder.GetInt(67916), ManifestKeyHolder.GetInt(67920))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(45762), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67924)))), ManifestKeyHolder.GetInt(67928), ManifestKeyHolder.GetInt(67932))

            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(45787), KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67936))), ManifestKeyHolder.GetInt(67940), ManifestKeyHolder.GetInt(67944))

            ' isLoc comes from the combo choice made at the top of this function, not from
            ' assetValues.
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(53881), isLoc, ManifestKeyHolder.GetInt(67948), ManifestKeyHolder.GetInt(67952))


            ' Only the ticked mode adds these parameters, so the parameter count differs between
            ' modes and has to stay in step with the query tail chosen at the start.
            If CheckBoxStateReader.IsChecked(AdditionsCheckBox) Then
                Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(47385), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67956)))), ManifestKeyHolder.GetInt(67960), ManifestKeyHolder.GetInt(67964))
                Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(47457), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67968)))), ManifestKeyHolder.GetInt(67972), ManifestKeyHolder.GetInt(67976))
                Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(47531), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(67980)))), ManifestKeyHolder.GetInt(67984), ManifestKeyHolder.GetInt(67988))

                ' A fixed stored text is bound here instead of a value taken from the row.
                Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(45859), ManifestDataHolder.GetString2(44227), ManifestKeyHolder.GetInt(67992), ManifestKeyHolder.GetInt(67996))

                ' The three values are converted first and then added together. If a conversion
                ' throws, no total grows, the message is shown, and the row is still sent.
                Try
                    Dim addLeft As Double = NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(68000))))
                    Dim addDepreciation As Double = NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(68004))))
                    Dim addNet As Double = NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(68008))))
                    ' The totals are never reset in this file, so every ticked row sent adds to
                    ' them until the summary reads them.
                    _leftMargin += addLeft
                    _depreciationTotal += addDepreciation
                    _netTotal += addNet
                Catch ex As Exception
                    Dim rec As DialogResult = MessageDisplayer.ShowMessage(ManifestDataHolder.GetString2(53892))
                End Try
            End If
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(45870), KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(68012))), ManifestKeyHolder.GetInt(68016), ManifestKeyHolder.GetInt(68020))

            ' These two items are bound exactly as stored in the list, with no key or number
            ' conversion.
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(45881), IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(68024)), ManifestKeyHolder.GetInt(68028), ManifestKeyHolder.GetInt(68032))
            Call AddParameter(_dbCommand, ManifestDataHolder.GetString2(53963), IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(68036)), ManifestKeyHolder.GetInt(68040), ManifestKeyHolder.GetInt(68044))

            ' The send counts as successful only when the server's result equals the expected key
            ' value and the comparison of LastMessage with an empty string gives the expected
            ' result. Otherwise LastMessage is shown, and the code carries on.
            If Not BoolConverter2.ToBoolean(BoolConverter.AndValues(OperatorEqualityComparer.CompareEqual(server.ExecuteNonQueryNew(AppSettings.ReportSubtitle, StrQuery, AppSettings.LastMessage, SessionState.SerializeCommand(_dbCommand)), ManifestKeyHolder.GetInt(68048), ManifestKeyHolder.GetInt(68052) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(68056) <> 0) = ManifestKeyHolder.GetInt(68060))) Then
                Dim rec As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
            End If

            ' This runs even when the server reported a problem, so _assetList gains an entry for
            ' every row that reaches this point.
            Dim RowIndex As Integer = ListIndexer.Add(_assetList, NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(assetValues, ManifestKeyHolder.GetInt(68064)))))

        Catch ex As Exception
            ' Any exception before this point means the row is neither sent nor added to
            ' _assetList; the error is shown and the function returns normally.
            Dim rec As MsgBoxResult = MessageBoxHelper.Show(ExceptionFormatter.FormatMessage(ex), ManifestKeyHolder.GetInt(68068), Nothing)
        Finally
            ' Disposing and clearing the shared field means no later code can reuse a command that
            ' was already sent.
            If _dbCommand IsNot Nothing Then
                CommandDisposer.DisposeObject(_dbCommand)
                _dbCommand = Nothing
            End If
        End Try

    End Function
    ''' <summary>
    ''' Creates one parameter, sets its OleDb type and direction, then appends it to the command, so
    ''' the order of calls decides the order of parameters. A Nothing command is skipped without any
    ''' message.
    ''' </summary>
    Private Sub AddParameter(ByRef CMD As OleDbCommand, ByVal sqlparameter As String, ByVal V As Object, ByVal DBase As OleDbType, Optional ByVal direction As ParameterDirection = ParameterDirection.Input)
        Try
            If CMD IsNot Nothing Then
                Dim param As OleDbParameter = ParameterFactory.CreateParameter(sqlparameter, V)
                ParameterTypeSetter.SetType(param, DBase)
                ParameterDirectionSetter.SetDirection(param, direction)
                Dim added As OleDbParameter = ParameterAdder.AddParameter(CommandAccessor.GetParameters(CMD), param)
            End If
        Catch ex As Exception
            ' The error is shown but not rethrown, so ExecuteAssetReport carries on and sends its
            ' command with this parameter missing.
            Dim rec As MsgBoxResult = MessageBoxHelper.Show(ExceptionFormatter.FormatMessage(ex), ManifestKeyHolder.GetInt(68072), Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one text command from the form's label figures, isLoc and the running totals, and
    ''' runs it on the remote server. Any exception, including a failed label conversion, ends the
    ''' export and shows its message.
    ''' </summary>
    Private Sub ExportAssetSummary(ByVal server As RemoteClass.RemoteServer)

        Dim isLoc As Integer = ManifestKeyHolder.GetInt(68076)


        ' Same combo-to-isLoc rule as in ExecuteAssetReport, so the summary and its rows use the
        ' same setting.
        If ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = ManifestKeyHolder.GetInt(68080) Then
            isLoc = CodeConverter.ToInteger(AppSettings.DefaultNumberFormat)

        Else
            isLoc = CodeConverter.ToInteger(AppSettings.DefaultDateFormat)

        End If



        Try
            ' Slot positions come from the index lookups, not from line order. An index outside
            ' the array size throws, and the Catch below then ends the whole export with a message.
            Dim AR(ManifestKeyHolder.GetInt(68084) - 1) As String

            ' AR is filled slot by slot with stored texts, _assetKey and figures, then joined into
            ' one command string, so each slot index must point to its own position.
            AR(ManifestKeyHolder.GetInt(68088)) = ManifestDataHolder.GetString2(50254)
            AR(ManifestKeyHolder.GetInt(68092)) = _assetKey
            AR(ManifestKeyHolder.GetInt(68096)) = ManifestDataHolder.GetString2(65560)

            ' Label text is converted to a number and written back as text, so a label holding
            ' non-numeric text throws and ends the whole export.
            AR(ManifestKeyHolder.GetInt(68100)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label23)))
            ' The stored separator text goes between figures; it is the same text the list
            ' validators split on.
            AR(ManifestKeyHolder.GetInt(68104)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68108)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label22)))
            AR(ManifestKeyHolder.GetInt(68112)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68116)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label21)))
            AR(ManifestKeyHolder.GetInt(68120)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68124)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label20)))
            AR(ManifestKeyHolder.GetInt(68128)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68132)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label19)))
            AR(ManifestKeyHolder.GetInt(68136)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68140)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label18)))
            AR(ManifestKeyHolder.GetInt(68144)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68148)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label17)))
            AR(ManifestKeyHolder.GetInt(68152)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68156)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label16)))
            AR(ManifestKeyHolder.GetInt(68160)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68164)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label15)))
            AR(ManifestKeyHolder.GetInt(68168)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68172)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label27)))
            AR(ManifestKeyHolder.GetInt(68176)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68180)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label28)))
            AR(ManifestKeyHolder.GetInt(68184)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68188)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label29)))
            AR(ManifestKeyHolder.GetInt(68192)) = ManifestDataHolder.GetString2(55080)

            ' From here the slots hold isLoc and the three running totals built up by
            ' ExecuteAssetReport, not label values.
            AR(ManifestKeyHolder.GetInt(68196)) = IndexFormatter.ToText(isLoc)
            AR(ManifestKeyHolder.GetInt(68200)) = ManifestDataHolder.GetString2(4555)
            ' Boxing writes the Double totals straight into string slots of AR.
            AR(ManifestKeyHolder.GetInt(68204)) = DoubleBoxer.Box(_leftMargin)
            AR(ManifestKeyHolder.GetInt(68208)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68212)) = DoubleBoxer.Box(_depreciationTotal)
            AR(ManifestKeyHolder.GetInt(68216)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68220)) = DoubleBoxer.Box(_netTotal)
            AR(ManifestKeyHolder.GetInt(68224)) = ManifestDataHolder.GetString2(4555)

            AR(ManifestKeyHolder.GetInt(68228)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(lbl_Acquisitions)))
            AR(ManifestKeyHolder.GetInt(68232)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68236)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label25)))
            AR(ManifestKeyHolder.GetInt(68240)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68244)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label2)))
            AR(ManifestKeyHolder.GetInt(68248)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68252)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label33)))
            AR(ManifestKeyHolder.GetInt(68256)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68260)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label31)))
            AR(ManifestKeyHolder.GetInt(68264)) = ManifestDataHolder.GetString2(4555)
            AR(ManifestKeyHolder.GetInt(68268)) = DoubleFormatter.ToText(NumberConverter.Format(LabelTextReader.GetText(Label35)))
            AR(ManifestKeyHolder.GetInt(68272)) = ManifestDataHolder.GetString2(43345)

            ' One joined string is sent with no parameter object, so every value travels as text
            ' inside the command itself.
            Dim strValue As String = ArrayJoiner.JoinValues(AR)



            ' Same success test as in ExecuteAssetReport; no command object is passed, only the
            ' joined text.
            If Not BoolConverter2.ToBoolean(BoolConverter.AndValues(OperatorEqualityComparer.CompareEqual(server.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strValue, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(68276), ManifestKeyHolder.GetInt(68280) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(68284) <> 0) = ManifestKeyHolder.GetInt(68288))) Then
                Dim rec11 As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
            End If

        Catch ex As Exception
            Dim recErr As DialogResult = MessageDisplayer.ShowMessage(ExceptionFormatter.FormatMessage(ex))
        End Try

    End Sub

    ''' <summary>
    ''' Sends one further command with the same success test as the export. Unlike
    ''' ExportAssetSummary, an exception here is dropped and no message is shown.
    ''' </summary>
    Private Sub RunPostExportStep(ByVal server As RemoteClass.RemoteServer)

        Try


            Dim strValue As String

            ' A failed result shows LastMessage in the same way as the other two send paths.
            If Not BoolConverter2.ToBoolean(BoolConverter.AndValues(OperatorEqualityComparer.CompareEqual(server.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strValue, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(68292), ManifestKeyHolder.GetInt(68296) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(68300) <> 0) = ManifestKeyHolder.GetInt(68304))) Then

                Dim rec11 As DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
            End If

        Catch ex As Exception
        End Try

    End Sub

End Class
