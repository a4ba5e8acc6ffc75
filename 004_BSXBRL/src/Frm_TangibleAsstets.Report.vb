Imports BSXBRL
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports RemoteClass
Imports App

Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Returns whether WhereStr is accepted as a code list. The answer comes from one of three
    ''' paths: a fixed early answer, a single regex test on the whole string, or a test of each
    ''' split piece. If the split gives too few pieces or an exception is caught, the function
    ''' reaches End Function without a Return and yields the Boolean default, False.
    ''' </summary>
    Private Function IsSeparatedCodeList(ByVal WhereStr As String) As Boolean
        ' And binds tighter than Or, so this reads as (first length test And comparison) Or second
        ' length test. Neither operator short-circuits, so the length is computed twice and the
        ' comparison always runs. When the whole test holds, a fixed answer is returned and the
        ' regex is never built.
        If CountChecker.GetLength(StringConverter2.AsString(WhereStr)) = ManifestKeyHolder.GetInt(42824) And App.StringComparer.CompareString(WhereStr, ManifestDataHolder.GetString2(6934), ManifestKeyHolder.GetInt(42828) <> 0) = ManifestKeyHolder.GetInt(42832) Or CountChecker.GetLength(StringConverter2.AsString(WhereStr)) = ManifestKeyHolder.GetInt(42836) Then
            Return ManifestKeyHolder.GetInt(42840) <> 0
        Else
            ' The Catch below is empty, so a failing pattern or split shows no message. Control
            ' drops to End Function and the result is False.
            Try
                Dim Point() As String
                ' A new Regex is built on every call. The same pattern tests either the whole
                ' string or each single piece, so it must describe one code on its own.
                Dim re As Regex = RegexFactory.CreateRegex(ManifestDataHolder.GetString2(49896))
                ' The presence of the separator text decides the path. Without it, the whole value
                ' is tested once. With it, the value is split and the pieces are tested.
                If StringMatcher.Contains(WhereStr, ManifestDataHolder.GetString2(4555)) Then
                    ' The separator array's size, slot and character all come from
                    ' ManifestKeyHolder. Because the split works on characters, only the character
                    ' placed here divides the string, whatever text the Contains test above looked
                    ' for.
                    Dim Separators(ManifestKeyHolder.GetInt(42844) - 1) As Char
                    Separators(ManifestKeyHolder.GetInt(42848)) = ChrW(ManifestKeyHolder.GetInt(42852))
                    Point = StringSplitter2.Split(WhereStr, Separators)
                Else
                    Return BoolParser.ToBoolean(StringOps.IsMatch(re, WhereStr))
                End If
                ' The loop runs only when the split gives more pieces than this threshold.
                ' Otherwise the If is skipped and the function ends with False.
                If Point.Length > ManifestKeyHolder.GetInt(42856) Then
                    ' The start, end offset and step all come from ManifestKeyHolder, so those
                    ' values decide which pieces are checked. Pieces outside the bounds are never
                    ' tested.
                    For J As Integer = ManifestKeyHolder.GetInt(42864) To Point.Length - ManifestKeyHolder.GetInt(42860) Step ManifestKeyHolder.GetInt(42872)
                        If Not BoolParser.ToBoolean(StringOps.IsMatch(re, Point(J))) Then
                            ' The first piece that fails the pattern ends the check at once, and
                            ' later pieces are not looked at.
                            Return ManifestKeyHolder.GetInt(42868) <> 0
                        End If
                    Next
                    ' This is reached only after every piece inside the loop bounds has matched.
                    Return ManifestKeyHolder.GetInt(42876) <> 0
                End If
            Catch ex As Exception
            End Try
        End If
    End Function

    ''' <summary>
    ''' Returns whether AmountStr is accepted as an amount list. It follows the same decision path
    ''' as IsSeparatedCodeList, with its own pattern: a fixed early answer, one regex test when the
    ''' separator text is absent, or a test of each piece after splitting. A caught exception or too
    ''' few pieces yields False.
    ''' </summary>
    Private Function IsSeparatedAmountList(ByVal AmountStr As String) As Boolean
        ' This uses the same comparison string as IsSeparatedCodeList and the same And-before-Or
        ' grouping, with both sides always evaluated.
        If CountChecker.GetLength(StringConverter2.AsString(AmountStr)) = ManifestKeyHolder.GetInt(42880) And App.StringComparer.CompareString(AmountStr, ManifestDataHolder.GetString2(6934), ManifestKeyHolder.GetInt(42884) <> 0) = ManifestKeyHolder.GetInt(42888) Or CountChecker.GetLength(StringConverter2.AsString(AmountStr)) = ManifestKeyHolder.GetInt(42892) Then
            Return ManifestKeyHolder.GetInt(42896) <> 0
        Else
            Try
                Dim Point() As String
                ' Only this pattern differs from IsSeparatedCodeList. The separator text tested
                ' just below is the same one.
                Dim re As Regex = RegexFactory.CreateRegex(ManifestDataHolder.GetString2(49915))
                If StringMatcher.Contains(AmountStr, ManifestDataHolder.GetString2(4555)) Then
                    Dim Separators(ManifestKeyHolder.GetInt(42900) - 1) As Char
                    Separators(ManifestKeyHolder.GetInt(42904)) = ChrW(ManifestKeyHolder.GetInt(42908))
                    Point = StringSplitter2.Split(AmountStr, Separators)
                Else
                    ' Without the separator text, the whole amount string must match the pattern
                    ' in a single test.
                    Return BoolParser.ToBoolean(StringOps.IsMatch(re, AmountStr))
                End If
                If Point.Length > ManifestKeyHolder.GetInt(42912) Then
                    For J As Integer = ManifestKeyHolder.GetInt(42920) To Point.Length - ManifestKeyHolder.GetInt(42916) Step ManifestKeyHolder.GetInt(42928)
                        If Not BoolParser.ToBoolean(StringOps.IsMatch(re, Point(J))) Then
                            Return ManifestKeyHolder.GetInt(42924) <> 0
                        End If
                    Next
                    Return ManifestKeyHolder.GetInt(42932) <> 0
                End If
            Catch ex As Exception
            End Try
        End If
    End Function

    ''' <summary>
    ''' Builds a new Regex from the stored pattern on each call and returns whether CodeStr matches
    ''' it. No empty or length check comes first, so those cases are decided by the pattern alone.
    ''' </summary>
    Private Function IsFirstCodeValid(ByVal CodeStr As String) As Boolean
        Return BoolParser.ToBoolean(StringOps.IsMatch(RegexFactory.CreateRegex(ManifestDataHolder.GetString2(49936)), CodeStr))
    End Function

    ''' <summary>
    ''' Same shape as IsFirstCodeValid but with a separate pattern, so the two code checks can
    ''' accept different values.
    ''' </summary>
    Private Function IsSecondCodeValid(ByVal CodeStr As String) As Boolean
        Return BoolParser.ToBoolean(StringOps.IsMatch(RegexFactory.CreateRegex(ManifestDataHolder.GetString2(50092)), CodeStr))
    End Function

    ''' <summary>
    ''' Sends one row, given as positional values in Col, to the remote server as a parameterized
    ''' command. It returns where one of the row's values sits in RowIndexes. The command lives in
    ''' the _command field from its creation here until its release in Finally, so it is shared with
    ''' AddParameter and calls must not overlap. When AiCheckBox is ticked, extra parameters are
    ''' bound and three row amounts are added to fields that ExportWorksheet later writes out.
    ''' </summary>
    Private Function ExecuteReport(ByVal RemObj As RemoteServer, ByVal Col As ArrayList) As Integer
        Dim PeriodId As Integer = ManifestKeyHolder.GetInt(42936)
        ' Both branches assign, so PeriodId becomes one of the two AppSettings values converted to
        ' an integer, chosen by the combo's selected index. ExportWorksheet makes the same choice,
        ' and the two must stay in step.
        If ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = ManifestKeyHolder.GetInt(42940) Then
            PeriodId = CodeConverter.ToInteger(AppSettings.DefaultNumberFormat)
        Else
            PeriodId = CodeConverter.ToInteger(AppSettings.DefaultDateFormat)
        End If
        Dim InsertStr As String = Nothing
        Try
            _command = CommandFactory.CreateCommand()
            ' The statement text is the same prefix and ReportName with one of two suffixes. The
            ' ElseIf tests the exact opposite of the If, so one branch runs and InsertStr is set
            ' before the send.
            If CheckBoxStateReader.IsChecked(AiCheckBox) Then
                InsertStr = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(50254), ReportName, ManifestDataHolder.GetString2(62520))
            ElseIf Not CheckBoxStateReader.IsChecked(AiCheckBox) Then
                InsertStr = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(50254), ReportName, ManifestDataHolder.GetString2(64092))
            End If
            ' The timeout and command type are set before any parameter is added. Both values come
            ' from ManifestKeyHolder.
            CommandTimeoutSetter.SetTimeout(_command, ManifestKeyHolder.GetInt(42944))
            CommandTypeSetter.SetCommandType(_command, ManifestKeyHolder.GetInt(42948))

            ' OLE DB binds parameters by position, not by name, so the order of these AddParameter
            ' calls must match the placeholders the server's statement uses. Inserting or moving a
            ' call shifts every later value. Each value is read from Col at a fixed index and
            ' passed through KeyConverter.ToKey.
            AddParameter(_command, ManifestDataHolder.GetString2(45816), KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(42952))), ManifestKeyHolder.GetInt(42956), ManifestKeyHolder.GetInt(42960))
            AddParameter(_command, ManifestDataHolder.GetString2(45839), KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(42964))), ManifestKeyHolder.GetInt(42968), ManifestKeyHolder.GetInt(42972))
            ' From here on, most values also go through NumberConverter.Format before binding. The
            ' two above and the one just before PeriodId are bound without it.
            AddParameter(_command, ManifestDataHolder.GetString2(46634), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(42976)))), ManifestKeyHolder.GetInt(42980), ManifestKeyHolder.GetInt(42984))
            AddParameter(_command, ManifestDataHolder.GetString2(46671), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(42988)))), ManifestKeyHolder.GetInt(42992), ManifestKeyHolder.GetInt(42996))
            AddParameter(_command, ManifestDataHolder.GetString2(46756), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43000)))), ManifestKeyHolder.GetInt(43004), ManifestKeyHolder.GetInt(43008))
            AddParameter(_command, ManifestDataHolder.GetString2(53707), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43012)))), ManifestKeyHolder.GetInt(43016), ManifestKeyHolder.GetInt(43020))
            AddParameter(_command, ManifestDataHolder.GetString2(53732), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43024)))), ManifestKeyHolder.GetInt(43028), ManifestKeyHolder.GetInt(43032))
            AddParameter(_command, ManifestDataHolder.GetString2(53761), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43036)))), ManifestKeyHolder.GetInt(43040), ManifestKeyHolder.GetInt(43044))
            AddParameter(_command, ManifestDataHolder.GetString2(53794), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43048)))), ManifestKeyHolder.GetInt(43052), ManifestKeyHolder.GetInt(43056))
            AddParameter(_command, ManifestDataHolder.GetString2(53831), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43060)))), ManifestKeyHolder.GetInt(43064), ManifestKeyHolder.GetInt(43068))
            AddParameter(_command, ManifestDataHolder.GetString2(46818), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43072)))), ManifestKeyHolder.GetInt(43076), ManifestKeyHolder.GetInt(43080))
            AddParameter(_command, ManifestDataHolder.GetString2(46857), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43084)))), ManifestKeyHolder.GetInt(43088), ManifestKeyHolder.GetInt(43092))
            AddParameter(_command, ManifestDataHolder.GetString2(46977), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43096)))), ManifestKeyHolder.GetInt(43100), ManifestKeyHolder.GetInt(43104))
            AddParameter(_command, ManifestDataHolder.GetString2(47103), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43108)))), ManifestKeyHolder.GetInt(43112), ManifestKeyHolder.GetInt(43116))
            AddParameter(_command, ManifestDataHolder.GetString2(47251), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43120)))), ManifestKeyHolder.GetInt(43124), ManifestKeyHolder.GetInt(43128))
            AddParameter(_command, ManifestDataHolder.GetString2(53862), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43132)))), ManifestKeyHolder.GetInt(43136), ManifestKeyHolder.GetInt(43140))
            AddParameter(_command, ManifestDataHolder.GetString2(47652), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43144)))), ManifestKeyHolder.GetInt(43148), ManifestKeyHolder.GetInt(43152))
            AddParameter(_command, ManifestDataHolder.GetString2(47625), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43156)))), ManifestKeyHolder.GetInt(43160), ManifestKeyHolder.GetInt(43164))
            AddParameter(_command, ManifestDataHolder.GetString2(47685), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43168)))), ManifestKeyHolder.GetInt(43172), ManifestKeyHolder.GetInt(43176))
            AddParameter(_command, ManifestDataHolder.GetString2(47778), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43180)))), ManifestKeyHolder.GetInt(43184), ManifestKeyHolder.GetInt(43188))
            AddParameter(_command, ManifestDataHolder.GetString2(45762), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43192)))), ManifestKeyHolder.GetInt(43196), ManifestKeyHolder.GetInt(43200))
            AddParameter(_command, ManifestDataHolder.GetString2(45787), KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43204))), ManifestKeyHolder.GetInt(43208), ManifestKeyHolder.GetInt(43212))
            ' PeriodId is bound in the middle of the row values, so its place in the order is
            ' fixed too.
            AddParameter(_command, ManifestDataHolder.GetString2(53881), PeriodId, ManifestKeyHolder.GetInt(43216), ManifestKeyHolder.GetInt(43220))
            ' With AiCheckBox ticked, four more parameters go in at this point. The parameter
            ' count and order therefore differ between the two modes, following the statement
            ' suffix chosen for the same check box state above.
            If CheckBoxStateReader.IsChecked(AiCheckBox) Then
                AddParameter(_command, ManifestDataHolder.GetString2(47385), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43224)))), ManifestKeyHolder.GetInt(43228), ManifestKeyHolder.GetInt(43232))
                AddParameter(_command, ManifestDataHolder.GetString2(47457), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43236)))), ManifestKeyHolder.GetInt(43240), ManifestKeyHolder.GetInt(43244))
                AddParameter(_command, ManifestDataHolder.GetString2(47531), NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43248)))), ManifestKeyHolder.GetInt(43252), ManifestKeyHolder.GetInt(43256))
                ' This parameter gets a fixed stored string instead of a value from Col.
                AddParameter(_command, ManifestDataHolder.GetString2(45859), ManifestDataHolder.GetString2(44227), ManifestKeyHolder.GetInt(43260), ManifestKeyHolder.GetInt(43264))
                ' The running totals are updated in their own Try, so a value that cannot be
                ' converted shows a message but does not stop the send. The totals grow across
                ' every call made with the box ticked and are not reset here. For example, rows
                ' with 100 and 250 raise the first total by 350. If a later line fails, the totals
                ' already updated stay updated.
                Try
                    Me._accumulatedAmount1 += NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43268))))
                    Me._accumulatedAmount2 += NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43272))))
                    Me._accumulatedAmount3 += NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43276))))
                Catch ex As Exception
                    Dim Msg As DialogResult = MessageDisplayer.Show(ManifestDataHolder.GetString2(53892))
                End Try
            End If
            ' These last three parameters are bound in both modes. The final two pass their Col
            ' items without conversion.
            AddParameter(_command, ManifestDataHolder.GetString2(45870), KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43280))), ManifestKeyHolder.GetInt(43284), ManifestKeyHolder.GetInt(43288))
            AddParameter(_command, ManifestDataHolder.GetString2(45881), IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43292)), ManifestKeyHolder.GetInt(43296), ManifestKeyHolder.GetInt(43300))
            AddParameter(_command, ManifestDataHolder.GetString2(53963), IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43304)), ManifestKeyHolder.GetInt(43308), ManifestKeyHolder.GetInt(43312))

            ' The command is serialized with SessionState.ToBytes and sent together with InsertStr
            ' through ExecuteNonQueryNew. The call's result is compared with a stored value, and
            ' LastMessage is compared with an empty string. When the combined test fails,
            ' LastMessage is shown and the method still goes on to work out its return value.
            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(RemObj.ExecuteNonQueryNew(AppSettings.ReportSubtitle, InsertStr, AppSettings.LastMessage, SessionState.ToBytes(_command)), ManifestKeyHolder.GetInt(43316), ManifestKeyHolder.GetInt(43320) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(43324) <> 0) = ManifestKeyHolder.GetInt(43328))) Then
                Dim Msg As DialogResult = MessageDisplayer.Show(AppSettings.LastMessage)
            End If

            ' The return value is the position in RowIndexes of the formatted Col value at a fixed
            ' index, as ListIndexer.IndexOf reports it.
            Dim Output As Integer = ListIndexer.IndexOf(RowIndexes, NumberConverter.Format(KeyConverter.ToKey(IndexedItemReader.GetItem(Col, ManifestKeyHolder.GetInt(43332)))))

            Return Output
        Catch ex As Exception
            ' After this message the function reaches End Function without a Return, so the caller
            ' receives 0, the Integer default.
            Dim Msg As MsgBoxResult = MessageBoxHelper.Show(ExceptionFormatter.FormatMessage(ex), ManifestKeyHolder.GetInt(43336), Nothing)
        Finally
            ' Finally runs on every path, including the Return above. The command is released and
            ' the field cleared before the next call creates a new one.
            If _command IsNot Nothing Then
                CommandDisposer.Release(_command)
                _command = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Creates a parameter with the given name and value, sets its OleDbType and direction, and
    ''' appends it to the command's parameter collection. Direction is Input when the argument is
    ''' omitted.
    ''' </summary>
    Private Sub AddParameter(ByRef InsCmdTmpInfo As OleDbCommand, ByVal strParaName As String, ByVal ValueToInsert As Object, ByVal DbType As OleDbType, Optional ByVal Direction As ParameterDirection = ParameterDirection.Input)
        Try
            ' A command that is Nothing is skipped silently: no parameter is added and no message
            ' is shown.
            If Not InsCmdTmpInfo Is Nothing Then
                Dim Param As OleDbParameter = ParameterFactory.Create(strParaName, ValueToInsert)
                ParameterTypeSetter.SetType(Param, DbType)
                ParameterDirectionSetter.SetDirection(Param, Direction)
                Dim Reslt As OleDbParameter = ParameterAdder.Add(CommandAccessor.GetParameters(InsCmdTmpInfo), Param)
            End If
        Catch ex As Exception
            ' A failure shows a message and returns normally. The caller then keeps adding
            ' parameters, so each later one takes the place one earlier in the positional order.
            Dim Msg As MsgBoxResult = MessageBoxHelper.Show(ExceptionFormatter.FormatMessage(ex), ManifestKeyHolder.GetInt(43340), Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one query string from worksheet cells, PeriodId and the three running totals from
    ''' ExecuteReport, then sends it to the remote server. It only reads the totals, so it must run
    ''' after the ExecuteReport calls whose amounts it should include.
    ''' </summary>
    Private Sub ExportWorksheet(ByVal remObj As RemoteServer)
        Dim PeriodId As Integer = ManifestKeyHolder.GetInt(43344)
        ' PeriodId is chosen exactly as in ExecuteReport. Changing one choice without the other
        ' would send two different period values.
        If ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = ManifestKeyHolder.GetInt(43348) Then
            PeriodId = CodeConverter.ToInteger(AppSettings.DefaultNumberFormat)
        Else
            PeriodId = CodeConverter.ToInteger(AppSettings.DefaultDateFormat)
        End If
        Try
            Dim QueryStr As String
            Dim Sheet As OWC11.Worksheet = SheetAccessor.GetWorksheet(ExcelObj)
            ' Parts is sized and indexed from ManifestKeyHolder values, so every slot index must
            ' be distinct and below that size. A slot that is never filled stays Nothing.
            Dim Parts(ManifestKeyHolder.GetInt(43352) - 1) As String
            ' The query starts with the same prefix and ReportName used for InsertStr in
            ' ExecuteReport, followed by its own fragment.
            Parts(ManifestKeyHolder.GetInt(43356)) = ManifestDataHolder.GetString2(50254)
            Parts(ManifestKeyHolder.GetInt(43360)) = ReportName
            Parts(ManifestKeyHolder.GetInt(43364)) = ManifestDataHolder.GetString2(65560)
            ' Each cell is read with Missing.Value for the optional COM arguments and passed
            ' through SessionState.Clean. Cell values alternate with the same separator text that
            ' the list validators above look for.
            Parts(ManifestKeyHolder.GetInt(43368)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(54989), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43372)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43376)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(54996), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43380)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43384)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55003), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43388)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43392)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55108), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43396)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43400)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55115), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43404)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43408)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55017), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43412)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43416)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55024), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43420)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43424)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55031), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43428)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43432)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55045), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43436)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43440)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55122), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43444)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43448)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55136), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43452)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43456)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55052), Missing.Value), Missing.Value))
            ' After the first run of cells comes a fixed fragment, then PeriodId as text.
            Parts(ManifestKeyHolder.GetInt(43460)) = ManifestDataHolder.GetString2(55080)
            Parts(ManifestKeyHolder.GetInt(43464)) = IndexFormatter.ToText(PeriodId)
            Parts(ManifestKeyHolder.GetInt(43468)) = ManifestDataHolder.GetString2(4555)
            ' The three totals are written as text in the same order they are summed in
            ' ExecuteReport.
            Parts(ManifestKeyHolder.GetInt(43472)) = DoubleBoxer.ToText(_accumulatedAmount1)
            Parts(ManifestKeyHolder.GetInt(43476)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43480)) = DoubleBoxer.ToText(_accumulatedAmount2)
            Parts(ManifestKeyHolder.GetInt(43484)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43488)) = DoubleBoxer.ToText(_accumulatedAmount3)
            Parts(ManifestKeyHolder.GetInt(43492)) = ManifestDataHolder.GetString2(4555)
            ' A second run of cell values follows the totals, separated in the same way.
            Parts(ManifestKeyHolder.GetInt(43496)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55010), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43500)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43504)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55087), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43508)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43512)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55094), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43516)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43520)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55129), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43524)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43528)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55101), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43532)) = ManifestDataHolder.GetString2(4555)
            Parts(ManifestKeyHolder.GetInt(43536)) = SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(Sheet, ManifestDataHolder.GetString2(55038), Missing.Value), Missing.Value))
            Parts(ManifestKeyHolder.GetInt(43540)) = ManifestDataHolder.GetString2(43345)
            ' The joined result is the whole query. The fixed fragment in the last slot closes it.
            QueryStr = ArrayJoiner.JoinValues(Parts)

            ' This is sent with Nothing for the command bytes, because every value is already
            ' inside QueryStr. The result and LastMessage are checked the same way as in
            ' ExecuteReport.
            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(remObj.ExecuteNonQueryNew(AppSettings.ReportSubtitle, QueryStr, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(43544), ManifestKeyHolder.GetInt(43548) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(43552) <> 0) = ManifestKeyHolder.GetInt(43556))) Then
                Dim Msg As DialogResult = MessageDisplayer.Show(AppSettings.LastMessage)
            End If
        Catch ex As Exception
            ' An exception before the send, such as a failing cell read, stops the query from
            ' being built. Nothing is sent and only the formatted message is shown.
            Dim ErrMsg As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Sends a request through ExecuteNonQueryNew with no command bytes. LastMessage is shown when
    ''' the same result-and-message test used above fails.
    ''' </summary>
    Private Sub RunPostProcess(ByVal remObj As RemoteServer)
        Dim QueryStr As String = Nothing
        Try
            ' The Catch below is empty, so an exception here ends the method without any message,
            ' unlike ExecuteReport and ExportWorksheet.
            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(remObj.ExecuteNonQueryNew(AppSettings.ReportSubtitle, QueryStr, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(43560), ManifestKeyHolder.GetInt(43564) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(43568) <> 0) = ManifestKeyHolder.GetInt(43572))) Then
                Dim Msg As DialogResult = MessageDisplayer.Show(AppSettings.LastMessage)
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
