Imports System.Data.OleDb
Imports System.Reflection
Imports System.Text.RegularExpressions

Partial Public Class FrmfixedassetsL2015
    Inherits Form

    ''' <summary>
    ''' Checks a text against a regex read from ManifestDataHolder. Text containing the separator
    ''' string is split into pieces, and each piece in the loop's range is tested on its own. The
    ''' answer comes from one of four paths: the early length check, a single whole-text match, the
    ''' piece loop, or falling through. When the split branch runs but the piece count is not above
    ''' the threshold, no Return is reached. When an exception is caught, no Return is reached
    ''' either. In both cases the Boolean function yields its default, False.
    ''' </summary>
    Private Function IsValidCodeList(ByVal fov As String) As Boolean
        ' VB gives And higher precedence than Or, so this reads as (length equals the first value
        ' And the text comparison equals its value) Or (length equals the second value). For
        ' example, if the first length test is true, the comparison is false and the second length
        ' test is true, the result is true and the method returns at once. AsString goes before
        ' GetLength, so a Nothing argument reaches the length check through that conversion and
        ' not as a raw null.
        If App.CountChecker.GetLength(App.StringConverter2.AsString(fov)) = App.ManifestKeyHolder.GetInt(55552) And App.StringComparer.CompareString(fov, App.ManifestDataHolder.GetString2(6934), App.ManifestKeyHolder.GetInt(55556) <> 0) = App.ManifestKeyHolder.GetInt(55560) Or App.CountChecker.GetLength(App.StringConverter2.AsString(fov)) = App.ManifestKeyHolder.GetInt(55564) Then
            ' The early answer is a key-holder integer tested against zero, not a literal, so
            ' changing it means changing the stored integer.
            Return App.ManifestKeyHolder.GetInt(55568) <> 0
        End If
        ' The Try covers regex creation, splitting and matching. A bad stored pattern or a failed
        ' split lands in the Catch instead of reaching the caller.
        Try
            ' RemoveChar is declared here and is only assigned in the split branch. The Else
            ' branch returns before any use of it, so the length check below never reads an
            ' unassigned array.
            Dim RemoveChar As String() : Dim RegexMobile1 As Regex = App.RegexFactory.CreateRegex(App.ManifestDataHolder.GetString2(49896))
            ' The split path runs only when the separator string appears in the text. Otherwise
            ' the whole text is tested once as a single value.
            If App.StringMatcher.Contains(fov, App.ManifestDataHolder.GetString2(4555)) Then
                ' The separator array's size and the slot that gets filled both come from the key
                ' holder. Any slot left unfilled stays as the default Char value and is still
                ' passed to the split.
                Dim separators(App.ManifestKeyHolder.GetInt(55572) - 1) As Char
                separators(App.ManifestKeyHolder.GetInt(55576)) = ChrW(App.ManifestKeyHolder.GetInt(55580))
                ' The split character comes from ChrW of a stored code, not from the string used
                ' in the Contains test. The two must stay consistent for the split to cut where
                ' Contains found the separator.
                RemoveChar = App.StringSplitter2.Split(fov, separators)
            Else
                ' A text with no separator is valid only if the regex matches the whole text as
                ' one value. IsMatch's result goes through BoolParser before it is returned.
                Return App.BoolParser.Parse(App.StringOps.IsMatch(RegexMobile1, fov))
            End If
            ' Only a split that yields more pieces than the stored threshold is checked piece by
            ' piece. A smaller count skips both the loop and the final Return.
            If RemoveChar.Length > App.ManifestKeyHolder.GetInt(55584) Then
                Dim c As Integer
                ' The start index, the amount subtracted from Length and the step all come from
                ' the key holder. Which pieces get tested therefore depends on those stored
                ' integers, not on a fixed 0 To Length - 1 walk.
                For c = App.ManifestKeyHolder.GetInt(55592) To RemoveChar.Length - App.ManifestKeyHolder.GetInt(55588) Step App.ManifestKeyHolder.GetInt(55600)
                    ' The first piece that fails the regex ends the loop with the stored failure
                    ' result. Later pieces are never tested.
                    If Not App.BoolParser.Parse(App.StringOps.IsMatch(RegexMobile1, RemoveChar(c))) Then
                        Return App.ManifestKeyHolder.GetInt(55596) <> 0
                    End If
                Next
                ' This is reached only when every piece in the loop's range matched the regex.
                Return App.ManifestKeyHolder.GetInt(55604) <> 0
            End If
        Catch ex As Exception
            ' The exception is logged and ErrorHandler.Recover runs. Execution then leaves the Try
            ' without a Return, so the caller gets False.
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
    End Function

    ''' <summary>
    ''' Same steps and fall-through behaviour as IsValidCodeList. It uses its own stored regex and
    ''' its own key-holder values for the length checks, separator and loop bounds, so the two
    ''' validators can be tuned separately.
    ''' </summary>
    Private Function IsValidAmountList(ByVal fov As String) As Boolean
        ' As in IsValidCodeList, And binds tighter than Or: (length match And comparison match) Or
        ' the second length match. Either side being true returns the early answer.
        If App.CountChecker.GetLength(App.StringConverter2.AsString(fov)) = App.ManifestKeyHolder.GetInt(55608) And App.StringComparer.CompareString(fov, App.ManifestDataHolder.GetString2(6934), App.ManifestKeyHolder.GetInt(55612) <> 0) = App.ManifestKeyHolder.GetInt(55616) Or App.CountChecker.GetLength(App.StringConverter2.AsString(fov)) = App.ManifestKeyHolder.GetInt(55620) Then
            Return App.ManifestKeyHolder.GetInt(55624) <> 0
        End If
        Try
            ' Three statements share this line through the colon separator. The regex is created
            ' before the separator check, so a bad stored pattern throws into the Catch even for
            ' text that has no separator.
            Dim RemoveChar As String() : Dim RegexMobile1 As Regex = App.RegexFactory.CreateRegex(App.ManifestDataHolder.GetString2(49915)) : If App.StringMatcher.Contains(fov, App.ManifestDataHolder.GetString2(4555)) Then
                Dim separators(App.ManifestKeyHolder.GetInt(55628) - 1) As Char
                separators(App.ManifestKeyHolder.GetInt(55632)) = ChrW(App.ManifestKeyHolder.GetInt(55636))
                ' The split character comes from this method's own key-holder codes. It can differ
                ' from the one used in IsValidCodeList.
                RemoveChar = App.StringSplitter2.Split(fov, separators)
            Else
                ' Unsplit text passes only if the amount regex matches it as a whole.
                Return App.BoolParser.Parse(App.StringOps.IsMatch(RegexMobile1, fov))
            End If
            ' A piece count at or below the stored threshold skips the loop and reaches the end of
            ' the function, which yields False.
            If RemoveChar.Length > App.ManifestKeyHolder.GetInt(55640) Then
                Dim c As Integer
                ' The loop bounds and step are read from the key holder, as in IsValidCodeList.
                ' The first non-matching piece returns the stored failure value.
                For c = App.ManifestKeyHolder.GetInt(55648) To RemoveChar.Length - App.ManifestKeyHolder.GetInt(55644) Step App.ManifestKeyHolder.GetInt(55656)
                    If Not App.BoolParser.Parse(App.StringOps.IsMatch(RegexMobile1, RemoveChar(c))) Then
                        Return App.ManifestKeyHolder.GetInt(55652) <> 0
                    End If
                Next
                Return App.ManifestKeyHolder.GetInt(55660) <> 0
            End If
        Catch ex As Exception
            ' After logging and Recover, no Return follows, so a caught exception makes this
            ' validator return False.
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
    End Function

    ''' <summary>
    ''' Asks RegexFactory for a regex built from a stored pattern on every call, then tests the
    ''' whole input. There is no splitting, and nothing is kept between calls.
    ''' </summary>
    Private Function MatchesCodePatternA(ByVal fov As String) As Boolean
        Return App.BoolParser.Parse(App.StringOps.IsMatch(App.RegexFactory.CreateRegex(App.ManifestDataHolder.GetString2(49936)), fov))
    End Function

    ''' <summary>
    ''' Same as MatchesCodePatternA but with a different stored pattern. Callers choose between them
    ''' by which pattern they need.
    ''' </summary>
    Private Function MatchesCodePatternB(ByVal fov As String) As Boolean
        Return App.BoolParser.Parse(App.StringOps.IsMatch(App.RegexFactory.CreateRegex(App.ManifestDataHolder.GetString2(50092)), fov))
    End Function

    ''' <summary>
    ''' Builds the shared Command with parameters taken from positions in gal, runs it on the remote
    ''' server with a filter text, and returns the position in RowList of one formatted gal item.
    ''' Command is a form-level field. It is created here and released in Finally, so it holds a
    ''' live command only while this method runs. When an exception is caught, no Return is reached
    ''' and the Integer result is 0.
    ''' </summary>
    Private Function ExecuteFixedAssetReport(ByVal ct As RemoteClass.RemoteServer, ByVal gal As ArrayList) As Integer
        ' bg gets a stored starting value, which both branches below then replace, so the starting
        ' value is never what gets sent.
        Dim bg As Integer = App.ManifestKeyHolder.GetInt(55664)
        ' The selected index of WebCombo1 decides whether bg is derived from the default number
        ' format or the default date format. bg is later passed as its own command parameter.
        If App.ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = App.ManifestKeyHolder.GetInt(55668) Then
            bg = App.CodeConverter.ToCode(App.AppSettings.DefaultNumberFormat)
        Else
            bg = App.CodeConverter.ToCode(App.AppSettings.DefaultDateFormat)
        End If
        ' oq stays Nothing only if neither branch below assigns it. The If and ElseIf test
        ' opposite states of the same checkbox, so one of them always runs.
        Dim oq As String = Nothing
        Try
            ' A new command is created each call, so parameters never pile up from one run to the
            ' next. Finally clears it again.
            Command = App.CommandFactory.NewCommand()
            ' The adjustment checkbox picks the third piece of the filter text. The checkbox is
            ' read again below to decide whether the extra adjustment parameters are added.
            If App.CheckBoxStateReader.IsChecked(AdjustmentCheckBox) Then
                oq = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(50254), FieldLabel, App.ManifestDataHolder.GetString2(69365))
            ElseIf Not App.CheckBoxStateReader.IsChecked(AdjustmentCheckBox) Then
                oq = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(50254), FieldLabel, App.ManifestDataHolder.GetString2(71061))
            End If
            ' The timeout and command type are stored integers cast to the OLE DB enum types. A
            ' stored value outside the enum is still cast without an error.
            App.CommandTimeoutSetter.SetTimeout(Command, App.ManifestKeyHolder.GetInt(55672))
            App.CommandTypeSetter.SetCommandType(Command, CType(App.ManifestKeyHolder.GetInt(55676), CommandType))
            ' Each AddCommandParameter call reads one gal position, converts it with KeyConverter,
            ' and gives the parameter a stored name, OleDbType and direction. The parameters are
            ' added in call order, so reordering these lines changes their order in the collection
            ' passed to the server.
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(45816), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55680))), CType(App.ManifestKeyHolder.GetInt(55684), OleDbType), CType(App.ManifestKeyHolder.GetInt(55688), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(45839), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55692))), CType(App.ManifestKeyHolder.GetInt(55696), OleDbType), CType(App.ManifestKeyHolder.GetInt(55700), ParameterDirection))
            ' From here on, most values also go through NumberConverter.Format before being added.
            ' Only a few positions, such as the first two and the one after the block, are passed
            ' without that formatting step.
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(46634), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55704)))), CType(App.ManifestKeyHolder.GetInt(55708), OleDbType), CType(App.ManifestKeyHolder.GetInt(55712), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(46671), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55716)))), CType(App.ManifestKeyHolder.GetInt(55720), OleDbType), CType(App.ManifestKeyHolder.GetInt(55724), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(46756), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55728)))), CType(App.ManifestKeyHolder.GetInt(55732), OleDbType), CType(App.ManifestKeyHolder.GetInt(55736), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(53707), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55740)))), CType(App.ManifestKeyHolder.GetInt(55744), OleDbType), CType(App.ManifestKeyHolder.GetInt(55748), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(53732), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55752)))), CType(App.ManifestKeyHolder.GetInt(55756), OleDbType), CType(App.ManifestKeyHolder.GetInt(55760), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(53761), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55764)))), CType(App.ManifestKeyHolder.GetInt(55768), OleDbType), CType(App.ManifestKeyHolder.GetInt(55772), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(53794), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55776)))), CType(App.ManifestKeyHolder.GetInt(55780), OleDbType), CType(App.ManifestKeyHolder.GetInt(55784), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(53831), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55788)))), CType(App.ManifestKeyHolder.GetInt(55792), OleDbType), CType(App.ManifestKeyHolder.GetInt(55796), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(46818), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55800)))), CType(App.ManifestKeyHolder.GetInt(55804), OleDbType), CType(App.ManifestKeyHolder.GetInt(55808), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(46857), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55812)))), CType(App.ManifestKeyHolder.GetInt(55816), OleDbType), CType(App.ManifestKeyHolder.GetInt(55820), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(46977), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55824)))), CType(App.ManifestKeyHolder.GetInt(55828), OleDbType), CType(App.ManifestKeyHolder.GetInt(55832), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(47103), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55836)))), CType(App.ManifestKeyHolder.GetInt(55840), OleDbType), CType(App.ManifestKeyHolder.GetInt(55844), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(47251), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55848)))), CType(App.ManifestKeyHolder.GetInt(55852), OleDbType), CType(App.ManifestKeyHolder.GetInt(55856), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(53862), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55860)))), CType(App.ManifestKeyHolder.GetInt(55864), OleDbType), CType(App.ManifestKeyHolder.GetInt(55868), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(47652), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55872)))), CType(App.ManifestKeyHolder.GetInt(55876), OleDbType), CType(App.ManifestKeyHolder.GetInt(55880), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(47625), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55884)))), CType(App.ManifestKeyHolder.GetInt(55888), OleDbType), CType(App.ManifestKeyHolder.GetInt(55892), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(47685), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55896)))), CType(App.ManifestKeyHolder.GetInt(55900), OleDbType), CType(App.ManifestKeyHolder.GetInt(55904), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(47778), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55908)))), CType(App.ManifestKeyHolder.GetInt(55912), OleDbType), CType(App.ManifestKeyHolder.GetInt(55916), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(45762), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55920)))), CType(App.ManifestKeyHolder.GetInt(55924), OleDbType), CType(App.ManifestKeyHolder.GetInt(55928), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(45787), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55932))), CType(App.ManifestKeyHolder.GetInt(55936), OleDbType), CType(App.ManifestKeyHolder.GetInt(55940), ParameterDirection))
            ' bg goes in as a plain Integer. Because it is chosen from the combo selection above,
            ' the same gal data can be sent with either format code.
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(53881), bg, CType(App.ManifestKeyHolder.GetInt(55944), OleDbType), CType(App.ManifestKeyHolder.GetInt(55948), ParameterDirection))
            ' These three numeric parameters and one constant-valued parameter exist only when
            ' adjustments are requested. Without the checkbox the parameter list is shorter.
            If App.CheckBoxStateReader.IsChecked(AdjustmentCheckBox) Then
                AddCommandParameter(Command, App.ManifestDataHolder.GetString2(47385), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55952)))), CType(App.ManifestKeyHolder.GetInt(55956), OleDbType), CType(App.ManifestKeyHolder.GetInt(55960), ParameterDirection))
                AddCommandParameter(Command, App.ManifestDataHolder.GetString2(47457), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55964)))), CType(App.ManifestKeyHolder.GetInt(55968), OleDbType), CType(App.ManifestKeyHolder.GetInt(55972), ParameterDirection))
                AddCommandParameter(Command, App.ManifestDataHolder.GetString2(47531), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55976)))), CType(App.ManifestKeyHolder.GetInt(55980), OleDbType), CType(App.ManifestKeyHolder.GetInt(55984), ParameterDirection))
                ' The value here is a stored text rather than a gal item, so it does not change
                ' from one call to the next.
                AddCommandParameter(Command, App.ManifestDataHolder.GetString2(45859), App.ManifestDataHolder.GetString2(44227), CType(App.ManifestKeyHolder.GetInt(55988), OleDbType), CType(App.ManifestKeyHolder.GetInt(55992), ParameterDirection))
                ' This inner Try guards only the tolerance sums. A failure here shows a message
                ' and then carries on adding the remaining parameters and executing.
                Try
                    ' The three new totals are computed into locals first. If any gal read or
                    ' conversion throws, none of ToleranceLow, ToleranceMid or ToleranceHigh has
                    ' been changed yet, so they never end up partly updated. Example: ToleranceLow
                    ' 10 plus an item that formats to 2.5 gives newLow 12.5.
                    Dim newLow As Double = ToleranceLow + App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(55996))))
                    Dim newMid As Double = ToleranceMid + App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(56000))))
                    Dim newHigh As Double = ToleranceHigh + App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(56004))))
                    ' The tolerance fields build up across calls: each run with adjustments adds
                    ' to the previous totals instead of replacing them. FillWorksheetAndExecute
                    ' later writes these totals into its statement text.
                    ToleranceLow = newLow
                    ToleranceMid = newMid
                    ToleranceHigh = newHigh
                Catch ex As Exception
                    App.ErrorLogger.LogException(ex)
                    ' The user sees a stored message text. The DialogResult is kept in a local
                    ' that nothing reads.
                    Dim ae As DialogResult = App.MessageDisplayer.Show(App.ManifestDataHolder.GetString2(53892))
                    App.ErrorHandler.Recover()
                End Try
            End If
            ' These last parameters are added whether or not adjustments are on. Two of them go
            ' through ValueUnwrapper rather than KeyConverter, so the stored object is passed
            ' without key conversion.
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(45870), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(56008))), CType(App.ManifestKeyHolder.GetInt(56012), OleDbType), CType(App.ManifestKeyHolder.GetInt(56016), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(45881), App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(56020))), CType(App.ManifestKeyHolder.GetInt(56024), OleDbType), CType(App.ManifestKeyHolder.GetInt(56028), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(53963), App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(56032))), CType(App.ManifestKeyHolder.GetInt(56036), OleDbType), CType(App.ManifestKeyHolder.GetInt(56040), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(53974), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(56044)))), CType(App.ManifestKeyHolder.GetInt(56048), OleDbType), CType(App.ManifestKeyHolder.GetInt(56052), ParameterDirection))
            AddCommandParameter(Command, App.ManifestDataHolder.GetString2(54003), App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(56056)))), CType(App.ManifestKeyHolder.GetInt(56060), OleDbType), CType(App.ManifestKeyHolder.GetInt(56064), ParameterDirection))
            ' Runs the remote call with the report subtitle, the filter text, LastMessage and the
            ' parameter array taken from Command. The call's return value is compared against a
            ' stored value, and LastMessage gets a text comparison. BoolConverter.Combine joins
            ' the two results. When the combined result is false, LastMessage is shown.
            If Not App.BoolConverter2.ToBoolean(App.BoolConverter.Combine(App.OperatorEqualityComparer.Compare(ct.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, oq, App.AppSettings.LastMessage, App.SessionState.GetParameterArray(Command)), App.ManifestKeyHolder.GetInt(56068), App.ManifestKeyHolder.GetInt(56072) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(56076) <> 0) = App.ManifestKeyHolder.GetInt(56080))) Then
                ' The DialogResult is kept in a local that nothing reads, and the method goes on
                ' to compute its return value regardless of the outcome.
                Dim ar As DialogResult = App.MessageDisplayer.Show(App.AppSettings.LastMessage)
            End If
            ' The return value is where a formatted gal item sits in RowList, not a status code
            ' from the remote call. The caller gets the same position whether or not the call
            ' succeeded.
            Dim sd As Integer = App.ListIndexer.IndexOf(RowList, App.NumberConverter.Format(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(gal, App.ManifestKeyHolder.GetInt(56084)))))
            Return sd
        Catch ex As Exception
            ' This catches failures anywhere in the method, including a rethrow from
            ' AddCommandParameter, which skips the remaining parameters and the remote call. The
            ' formatted exception is shown with a stored box style.
            App.ErrorLogger.LogException(ex)
            Dim bh As MsgBoxResult = App.MessageBoxHelper.Show(App.ExceptionFormatter.FormatMessage(ex), CType(App.ManifestKeyHolder.GetInt(56088), MsgBoxStyle), Nothing)
            App.ErrorHandler.Recover()
        Finally
            ' Finally runs after the Return as well, so Command is released and set to Nothing on
            ' every path. Setting it to Nothing stops later code from reaching a released command
            ' through the field.
            If Command IsNot Nothing Then App.CommandDisposer.Release(Command) : Command = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds one named, typed parameter to cmd's parameter collection. If cmd is Nothing, nothing
    ''' happens and no error is raised. cmd is ByRef, but the body never assigns it, so the caller's
    ''' reference is left as it was.
    ''' </summary>
    Private Sub AddCommandParameter(ByRef cmd As OleDbCommand, ByVal paramName As String, ByVal value As Object, ByVal dbType As OleDbType, Optional ByVal direction As ParameterDirection = ParameterDirection.Input)
        Try
            If cmd IsNot Nothing Then
                ' The value passes through ValueUnwrapper before the parameter is created, so
                ' callers can pass the raw object read from their list.
                Dim param As OleDbParameter = App.ParameterFactory.Create(paramName, App.ValueUnwrapper.GetObject(value))
                App.ParameterTypeSetter.SetType(param, dbType)
                App.ParameterDirectionSetter.SetDirection(param, direction)
                ' The parameter returned by Add is kept in a local that nothing reads. The
                ' addition itself is the only effect.
                Dim added As OleDbParameter = App.ParameterAdder.Add(App.CommandAccessor.GetParameters(cmd), param)
            End If
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            Dim cm As MsgBoxResult = App.MessageBoxHelper.Show(App.ExceptionFormatter.FormatMessage(ex), CType(App.ManifestKeyHolder.GetInt(56092), MsgBoxStyle), Nothing)
            App.ErrorHandler.Recover()
            ' After logging, showing the message and calling Recover, the exception is rethrown
            ' with its original stack. The caller's own Catch then stops the whole command build
            ' instead of running with a missing parameter.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Puts together one statement text from stored fragments, FieldLabel, worksheet cell values,
    ''' the format code and the three accumulated tolerance totals, then sends it to the remote
    ''' server with no parameter array. The tolerance values are whatever earlier
    ''' ExecuteFixedAssetReport runs have added to the shared fields.
    ''' </summary>
    Private Sub FillWorksheetAndExecute(ByVal ct As RemoteClass.RemoteServer)
        ' bg is chosen the same way as in ExecuteFixedAssetReport, so both paths send the same
        ' format code for the same combo selection.
        Dim bg As Integer = App.ManifestKeyHolder.GetInt(56096)
        If App.ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = App.ManifestKeyHolder.GetInt(56100) Then
            bg = App.CodeConverter.ToCode(App.AppSettings.DefaultNumberFormat)
        Else
            bg = App.CodeConverter.ToCode(App.AppSettings.DefaultDateFormat)
        End If
        Try
            ' wq is the worksheet behind ExcelObj. Every cell read below goes through it.
            Dim oq As String : Dim wq As OWC11.Worksheet = App.SheetAccessor.GetWorksheet(ExcelObj)
            ' The array's size and every slot index come from the key holder. The text's layout is
            ' therefore set by those stored integers, not by the order of the lines below. An
            ' index outside the array throws into the Catch.
            Dim sb(App.ManifestKeyHolder.GetInt(56104) - 1) As String
            sb(App.ManifestKeyHolder.GetInt(56108)) = App.ManifestDataHolder.GetString2(50254)
            sb(App.ManifestKeyHolder.GetInt(56112)) = FieldLabel
            sb(App.ManifestKeyHolder.GetInt(56116)) = App.ManifestDataHolder.GetString2(72653)
            ' Each cell value is read by a stored address, with Missing.Value for the optional
            ' arguments, and passed through SessionState.Clean before it goes into the text.
            sb(App.ManifestKeyHolder.GetInt(56120)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(54989), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            ' The same stored separator string sits between neighbouring values. It is the
            ' separator the validators above test for with Contains.
            sb(App.ManifestKeyHolder.GetInt(56124)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56128)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(54996), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56132)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56136)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55003), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56140)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56144)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55115), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56148)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56152)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55017), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56156)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56160)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55024), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56164)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56168)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55031), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56172)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56176)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55045), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56180)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56184)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55052), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56188)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56192)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55059), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56196)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56200)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55066), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56204)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56208)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55073), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56212)) = App.ManifestDataHolder.GetString2(55080)
            ' The format code goes in as text through IndexFormatter, rather than as a typed
            ' parameter as in ExecuteFixedAssetReport.
            sb(App.ManifestKeyHolder.GetInt(56216)) = App.IndexFormatter.ToText(bg)
            sb(App.ManifestKeyHolder.GetInt(56220)) = App.ManifestDataHolder.GetString2(4555)
            ' InvariantCulture keeps the decimal separator as a period whatever the machine's
            ' regional settings are. For example, 12.5 is written as "12.5" even where the local
            ' culture would write "12,5".
            sb(App.ManifestKeyHolder.GetInt(56224)) = ToleranceLow.ToString(System.Globalization.CultureInfo.InvariantCulture)
            sb(App.ManifestKeyHolder.GetInt(56228)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56232)) = ToleranceMid.ToString(System.Globalization.CultureInfo.InvariantCulture)
            sb(App.ManifestKeyHolder.GetInt(56236)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56240)) = ToleranceHigh.ToString(System.Globalization.CultureInfo.InvariantCulture)
            sb(App.ManifestKeyHolder.GetInt(56244)) = App.ManifestDataHolder.GetString2(4555)
            ' The cell values after the tolerances come from addresses in a different order from
            ' the earlier reads. Any change must keep each address matched to its slot index.
            sb(App.ManifestKeyHolder.GetInt(56248)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55010), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56252)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56256)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55087), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56260)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56264)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55129), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56268)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56272)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55101), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56276)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56280)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55108), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56284)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56288)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55122), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56292)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56296)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55094), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            sb(App.ManifestKeyHolder.GetInt(56300)) = App.ManifestDataHolder.GetString2(4555)
            sb(App.ManifestKeyHolder.GetInt(56304)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(wq, App.ManifestDataHolder.GetString2(55136), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            ' The closing fragment is a stored text placed in the last slot, after the final cell
            ' value.
            sb(App.ManifestKeyHolder.GetInt(56308)) = App.ManifestDataHolder.GetString2(43345)
            ' ArrayJoiner turns the slots into the single statement text that is sent below.
            oq = App.ArrayJoiner.JoinValues(sb)
            ' This uses the same success test as ExecuteFixedAssetReport, but passes Nothing in
            ' place of a parameter array, because every value is already inside oq.
            If Not App.BoolConverter2.ToBoolean(App.BoolConverter.Combine(App.OperatorEqualityComparer.Compare(ct.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, oq, App.AppSettings.LastMessage, Nothing), App.ManifestKeyHolder.GetInt(56312), App.ManifestKeyHolder.GetInt(56316) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(56320) <> 0) = App.ManifestKeyHolder.GetInt(56324))) Then
                Dim ar As DialogResult = App.MessageDisplayer.Show(App.AppSettings.LastMessage)
            End If
        Catch ex As Exception
            ' The exception is logged and Recover runs. There is no message box on this path, and
            ' nothing is returned to the caller.
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Sends a remote call with the report subtitle and LastMessage, no statement text and no
    ''' parameter array. LastMessage is shown when the same combined check as in the other methods
    ''' fails.
    ''' </summary>
    Private Sub ExecuteStatement(ByVal ct As RemoteClass.RemoteServer)
        ' oq is never assigned before use, so the remote call receives Nothing as its statement
        ' text.
        Dim oq As String = Nothing
        Try
            ' The call's result and the text comparison on LastMessage are joined by
            ' BoolConverter.Combine. A false result shows LastMessage, and an exception is only
            ' logged and recovered, never rethrown.
            If Not App.BoolConverter2.ToBoolean(App.BoolConverter.Combine(App.OperatorEqualityComparer.Compare(ct.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, oq, App.AppSettings.LastMessage, Nothing), App.ManifestKeyHolder.GetInt(56328), App.ManifestKeyHolder.GetInt(56332) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(56336) <> 0) = App.ManifestKeyHolder.GetInt(56340))) Then
                Dim aa As DialogResult = App.MessageDisplayer.Show(App.AppSettings.LastMessage)
            End If
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
    End Sub
End Class
