Option Compare Text
Imports App

Partial Public Class Frm_InTangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the input trims to "null" in any letter case, because Option Compare Text
    ''' makes these comparisons ignore case and the Or on its own is enough. Otherwise it tests the
    ''' text against the "Special_Characters" pattern. The meaning flips between branches: with a
    ''' begin tag, True means some segment failed the pattern; without one, True means the whole
    ''' string matched.
    ''' </summary>
    Private Function IsDelimitedNumbers(ByVal str As String) As Boolean
        ' VB evaluates And before Or, so this reads (A And B) Or C, and the C test alone sends
        ' "null", " NULL " and "Null" to the True branch.
        If Trim(UCase(str)) = UCase("null") And CStr(InStr(str, CharMultilineAlphabetic)) = UCase("VBNullString") Or Trim(UCase(str)) = UCase("NULL") Then
            IsDelimitedNumbers = True
        Else
            ' Anything thrown below, including from Regex_ByName or BeginTagExists, is caught and
            ' leaves the Boolean default False as the result.
            Try

                Dim Arr As String()
                ' Only the pattern text of the named regex is reused: Regex.ToString returns the
                ' pattern, and the static IsMatch below builds it again without any RegexOptions
                ' the named instance carries.
                Dim t As System.Text.RegularExpressions.Regex = Regex_ByName("Special_Characters")
                If DataMangement.BeginTagExists(str) Then
                    ' Splitting on "<" turns "ab<cd<ef" into the three pieces "ab", "cd" and "ef".
                    Arr = Split(str, "<")
                    ' When the split gives a single piece this If is skipped and the function ends
                    ' with the default False.
                    If Arr.Length > 1 Then
                        ' The loop stops at Length - 2, so the piece after the last "<" is never
                        ' tested; for "ab<cd<ef" only "ab" and "cd" are checked.
                        For i As Integer = 0 To Arr.Length - 2
                            ' IsMatch looks for a match anywhere in the piece unless the pattern
                            ' is anchored, so one matching stretch is enough for a piece to pass.
                            If (System.Text.RegularExpressions.Regex.IsMatch(Arr(i), t.ToString) = False) Then
                                ' Returns at the first piece that fails, so later pieces are not
                                ' looked at.
                                IsDelimitedNumbers = True
                                Return True
                            End If
                        Next
                        ' Reached only when every tested piece matched the pattern.
                        IsDelimitedNumbers = False

                        Return False
                    End If
                Else
                    ' Untagged input gives True when the pattern is found anywhere in the string.
                    Return System.Text.RegularExpressions.Regex.IsMatch(str, t.ToString)

                End If
            Catch ex As Exception

            End Try
        End If
    End Function

    ''' <summary>
    ''' Follows the same steps as IsDelimitedNumbers but uses the "Special_Characters_Extra_And"
    ''' pattern. With a begin tag it returns True when some piece before the last "&lt;" fails the
    ''' pattern, and without one it returns True when the pattern matches. It returns False on any
    ''' exception or on a single-piece split.
    ''' </summary>
    Private Function IsDelimitedValues(ByVal str As String) As Boolean
        If Trim(UCase(str)) = UCase("null") And CStr(InStr(str, CharMultilineAlphabetic)) = UCase("VBNullString") Or Trim(UCase(str)) = UCase("NULL") Then
            IsDelimitedValues = True
        Else
            Try

                Dim Arr As String()
                Dim t As System.Text.RegularExpressions.Regex = Regex_ByName("Special_Characters_Extra_And")
                If DataMangement.BeginTagExists(str) Then
                    Arr = Split(str, "<")
                    If Arr.Length > 1 Then
                        For i As Integer = 0 To Arr.Length - 2
                            If (System.Text.RegularExpressions.Regex.IsMatch(Arr(i), t.ToString) = False) Then
                                IsDelimitedValues = True
                                Return True
                            End If
                        Next
                        IsDelimitedValues = False

                        Return False
                    End If
                Else
                    Return System.Text.RegularExpressions.Regex.IsMatch(str, t.ToString)

                End If
            Catch ex As Exception

            End Try
        End If
    End Function

    ''' <summary>
    ''' True when the pattern of the regex whose name comes from ManifestDataHolder.GetString2
    ''' matches anywhere in str. A Nothing str makes the static Regex.IsMatch throw
    ''' ArgumentNullException, which is not caught here.
    ''' </summary>
    Private Function IsFirstAccount(ByVal str As String) As Boolean

        Return System.Text.RegularExpressions.Regex.IsMatch(str, Regex_ByName(ManifestDataHolder.GetString2(49936)).ToString)

    End Function

    ''' <summary>
    ''' Runs the same kind of search as IsFirstAccount with the "Special_Characters2" pattern.
    ''' Unlike the two Delimited checks, there is no "null" special case and no tag splitting.
    ''' </summary>
    Private Function IsOtherAccount(ByVal s As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(s, Regex_ByName("Special_Characters2").ToString)
    End Function

    ''' <summary>
    ''' Calls ExecuteNonQueryNew with AppSettings.ReportSubtitle, a query that is still Nothing and
    ''' no parameter payload, then reports any message.
    ''' </summary>
    Private Sub RunEmptyCommand(ByVal Server As RemoteClass.RemoteServer)
        Dim query As String = Nothing
        Try
            ' The = operator binds tighter than And, so this is Not ((result = expected key) And
            ' (LastMessage = "")). The box therefore appears whenever the result differs from the
            ' expected value or LastMessage holds any text after the call.
            If Not CBool(Server.ExecuteNonQueryNew(AppSettings.ReportSubtitle, query, AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(31620) And CStr(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If
        Catch ex As Exception
            ' Exceptions from the remote call are caught and only shown, so the caller gets no
            ' sign that the call failed.
            MessageBox.Show(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Builds one OleDb command from values, whose items are read at fixed indexes, and sends it
    ''' with its query text to the server. When IncludeAdjustmentsCheck is ticked, it also adds
    ''' three values to _totalAmountOne, _totalAmountTwo and _netValue, which ExportSheetData later
    ''' writes out. Nothing shown resets those fields, so the totals grow with every call.
    ''' </summary>
    Private Function SubmitReport(ByVal Server As RemoteClass.RemoteServer, ByVal values As ArrayList) As Integer
        Dim languageKey As Integer = ManifestKeyHolder.GetInt(30936)
        ' The combo index picks whether DefaultNumberFormat or DefaultDateFormat becomes
        ' languageKey. CInt throws for a non-numeric setting, and that exception is not caught
        ' because this runs before the Try.
        If Me.WebCombo1.SelectedIndex = ManifestKeyHolder.GetInt(30940) Then
            languageKey = CInt(AppSettings.DefaultNumberFormat)
        Else
            languageKey = CInt(AppSettings.DefaultDateFormat)
        End If
        Dim query As String = Nothing
        Try
            ' A fresh command from objcl is kept in the _command field, so it is form-level state
            ' that is set back to Nothing once the send is done.
            _command = objcl.NewComd
            ' The Checked flag selects between two query suffixes around _reportTitle. It also
            ' decides below whether the adjustment parameters are added, so the query text and the
            ' parameter list have to change together.
            If IncludeAdjustmentsCheck.Checked Then
                query = ManifestDataHolder.GetString2(50254) & _reportTitle & ManifestDataHolder.GetString2(50279)
            ElseIf IncludeAdjustmentsCheck.Checked = False Then
                query = ManifestDataHolder.GetString2(50254) & _reportTitle & ManifestDataHolder.GetString2(52045)
            End If
            ' Timeout and command type come from ManifestKeyHolder values, not from literals.
            _command.CommandTimeout = ManifestKeyHolder.GetInt(30944)
            _command.CommandType = ManifestKeyHolder.GetInt(30948)
            ' OleDb binds parameters by position, not by name, so these AddParameter calls must
            ' keep their order to line up with the chosen query. The first two values go through
            ' KeyConverter.ToKey only, while most of the following ones also pass through
            ' NumberConverter.Format.
            AddParameter(_command, ManifestDataHolder.GetString2(45816), KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(30952))), ManifestKeyHolder.GetInt(30956), ManifestKeyHolder.GetInt(30960))
            AddParameter(_command, ManifestDataHolder.GetString2(45839), KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(30964))), ManifestKeyHolder.GetInt(30968), ManifestKeyHolder.GetInt(30972))
            AddParameter(_command, ManifestDataHolder.GetString2(46634), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(30976)))), ManifestKeyHolder.GetInt(30980), ManifestKeyHolder.GetInt(30984))
            AddParameter(_command, ManifestDataHolder.GetString2(46671), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(30988)))), ManifestKeyHolder.GetInt(30992), ManifestKeyHolder.GetInt(30996))
            AddParameter(_command, ManifestDataHolder.GetString2(46756), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31000)))), ManifestKeyHolder.GetInt(31004), ManifestKeyHolder.GetInt(31008))
            AddParameter(_command, ManifestDataHolder.GetString2(53707), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31012)))), ManifestKeyHolder.GetInt(31016), ManifestKeyHolder.GetInt(31020))
            AddParameter(_command, ManifestDataHolder.GetString2(53732), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31024)))), ManifestKeyHolder.GetInt(31028), ManifestKeyHolder.GetInt(31032))
            AddParameter(_command, ManifestDataHolder.GetString2(53761), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31036)))), ManifestKeyHolder.GetInt(31040), ManifestKeyHolder.GetInt(31044))
            AddParameter(_command, ManifestDataHolder.GetString2(53794), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31048)))), ManifestKeyHolder.GetInt(31052), ManifestKeyHolder.GetInt(31056))
            AddParameter(_command, ManifestDataHolder.GetString2(53831), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31060)))), ManifestKeyHolder.GetInt(31064), ManifestKeyHolder.GetInt(31068))
            AddParameter(_command, ManifestDataHolder.GetString2(46818), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31072)))), ManifestKeyHolder.GetInt(31076), ManifestKeyHolder.GetInt(31080))
            AddParameter(_command, ManifestDataHolder.GetString2(46857), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31084)))), ManifestKeyHolder.GetInt(31088), ManifestKeyHolder.GetInt(31092))
            AddParameter(_command, ManifestDataHolder.GetString2(46977), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31096)))), ManifestKeyHolder.GetInt(31100), ManifestKeyHolder.GetInt(31104))
            AddParameter(_command, ManifestDataHolder.GetString2(47103), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31108)))), ManifestKeyHolder.GetInt(31112), ManifestKeyHolder.GetInt(31116))
            AddParameter(_command, ManifestDataHolder.GetString2(47251), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31120)))), ManifestKeyHolder.GetInt(31124), ManifestKeyHolder.GetInt(31128))
            AddParameter(_command, ManifestDataHolder.GetString2(53862), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31132)))), ManifestKeyHolder.GetInt(31136), ManifestKeyHolder.GetInt(31140))
            AddParameter(_command, ManifestDataHolder.GetString2(47652), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31144)))), ManifestKeyHolder.GetInt(31148), ManifestKeyHolder.GetInt(31152))
            AddParameter(_command, ManifestDataHolder.GetString2(47625), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31156)))), ManifestKeyHolder.GetInt(31160), ManifestKeyHolder.GetInt(31164))
            AddParameter(_command, ManifestDataHolder.GetString2(47685), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31168)))), ManifestKeyHolder.GetInt(31172), ManifestKeyHolder.GetInt(31176))
            AddParameter(_command, ManifestDataHolder.GetString2(47778), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31180)))), ManifestKeyHolder.GetInt(31184), ManifestKeyHolder.GetInt(31188))
            AddParameter(_command, ManifestDataHolder.GetString2(45762), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31192)))), ManifestKeyHolder.GetInt(31196), ManifestKeyHolder.GetInt(31200))
            AddParameter(_command, ManifestDataHolder.GetString2(45787), KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31204))), ManifestKeyHolder.GetInt(31208), ManifestKeyHolder.GetInt(31212))
            ' languageKey, chosen from the combo at the top, is passed as a plain Integer rather
            ' than read from values.
            AddParameter(_command, ManifestDataHolder.GetString2(53881), languageKey, ManifestKeyHolder.GetInt(31216), ManifestKeyHolder.GetInt(31220))
            If IncludeAdjustmentsCheck.Checked Then
                AddParameter(_command, ManifestDataHolder.GetString2(47385), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31224)))), ManifestKeyHolder.GetInt(31228), ManifestKeyHolder.GetInt(31232))
                AddParameter(_command, ManifestDataHolder.GetString2(47457), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31236)))), ManifestKeyHolder.GetInt(31240), ManifestKeyHolder.GetInt(31244))
                AddParameter(_command, ManifestDataHolder.GetString2(47531), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31248)))), ManifestKeyHolder.GetInt(31252), ManifestKeyHolder.GetInt(31256))
                ' Unlike its neighbours, this parameter takes a fixed string from
                ' ManifestDataHolder, not a value from the list.
                AddParameter(_command, ManifestDataHolder.GetString2(45859), ManifestDataHolder.GetString2(44227), ManifestKeyHolder.GetInt(31260), ManifestKeyHolder.GetInt(31264))
                ' If an index is out of range or a conversion throws, a message is shown and the
                ' method goes on. Totals added before the failing line stay added, and the
                ' parameters above are still sent.
                Try
                    _totalAmountOne += NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31268))))
                    _totalAmountTwo += NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31272))))
                    _netValue += NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31276))))
                Catch ex As Exception
                    MessageBox.Show(ManifestDataHolder.GetString2(53892))
                End Try
            End If
            AddParameter(_command, ManifestDataHolder.GetString2(45870), KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31280))), ManifestKeyHolder.GetInt(31284), ManifestKeyHolder.GetInt(31288))
            ' These two values are passed as the raw objects from the list, with no KeyConverter
            ' or NumberConverter step.
            AddParameter(_command, ManifestDataHolder.GetString2(45881), values(ManifestKeyHolder.GetInt(31292)), ManifestKeyHolder.GetInt(31296), ManifestKeyHolder.GetInt(31300))
            AddParameter(_command, ManifestDataHolder.GetString2(53963), values(ManifestKeyHolder.GetInt(31304)), ManifestKeyHolder.GetInt(31308), ManifestKeyHolder.GetInt(31312))
            AddParameter(_command, ManifestDataHolder.GetString2(53974), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31316)))), ManifestKeyHolder.GetInt(31320), ManifestKeyHolder.GetInt(31324))
            AddParameter(_command, ManifestDataHolder.GetString2(54003), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31328)))), ManifestKeyHolder.GetInt(31332), ManifestKeyHolder.GetInt(31336))
            AddParameter(_command, ManifestDataHolder.GetString2(54032), NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31340)))), ManifestKeyHolder.GetInt(31344), ManifestKeyHolder.GetInt(31348))
            ' The command goes to the server as ToByteArray(_command), so the parameters travel as
            ' bytes next to the query text. The message check works the same way as in
            ' RunEmptyCommand.
            If Not CBool(Server.ExecuteNonQueryNew(AppSettings.ReportSubtitle, query, AppSettings.LastMessage, ToByteArray(_command)) = ManifestKeyHolder.GetInt(31352) And CStr(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If
            Dim assetIndex As Integer = _assetKeys.IndexOf(NumberConverter.Format(KeyConverter.ToKey(values(ManifestKeyHolder.GetInt(31368)))))
            ' FinilizeComd is reached only when nothing above threw.
            FinilizeComd(_command)
            _command = Nothing
        Catch ex As Exception
            ' Any failure while building or sending is shown in a message box and not rethrown, so
            ' the caller carries on.
            MsgBox(ExceptionFormatter.FormatMessage(ex), ManifestKeyHolder.GetInt(31372))
        End Try
    End Function

    ''' <summary>
    ''' Wraps four helper steps for one parameter: create it with its name and value, set its OleDb
    ''' type, set its direction, then add it to the command through cmd(myCommand). direction is
    ''' Input when the argument is omitted.
    ''' </summary>
    Private Sub AddParameter(ByRef myCommand As OleDbCommand, ByVal Parametername As String _
               , ByVal value As Object, ByVal myType As OleDbType, Optional ByVal direction As System.Data.ParameterDirection = ParameterDirection.Input)

        Try

            ' A Nothing command is skipped silently, so no parameter is added and no message
            ' appears.
            If Not (myCommand Is Nothing) Then
                Dim parameter As OleDbParameter, newret As OleDbParameter
                parameter = CreateParameter(Parametername, value)
                DefineParameterType(parameter, myType)
                ChangeParameterDirection(parameter, direction)
                newret = AddNewParameter(cmd(myCommand), parameter)
            End If
        Catch ex As Exception
            ' Errors are reported for this one parameter and swallowed, so SubmitReport goes on
            ' adding the remaining parameters.
            MsgBox(ExceptionFormatter.FormatMessage(ex), ManifestKeyHolder.GetInt(31376))
        End Try
    End Sub

    ''' <summary>
    ''' Writes a single summary statement whose values are joined into the query text itself rather
    ''' than bound as parameters. The values are fixed worksheet cells read through SheetAccessor,
    ''' the languageKey from the combo, and the three running totals collected by SubmitReport. For
    ''' the totals to include every submitted row, SubmitReport must run for those rows before this
    ''' method.
    ''' </summary>
    Private Sub ExportSheetData(ByVal server As RemoteClass.RemoteServer)
        Dim languageKey As Integer = ManifestKeyHolder.GetInt(31380)
        ' Uses the same combo rule as SubmitReport, with its own ManifestKeyHolder keys. It also
        ' runs outside the Try, so a non-numeric setting throws to the caller.
        If Me.WebCombo1.SelectedIndex = ManifestKeyHolder.GetInt(31384) Then
            languageKey = CInt(AppSettings.DefaultNumberFormat)
        Else
            languageKey = CInt(AppSettings.DefaultDateFormat)
        End If
        Try
            Dim query As String
            ' Each sheet.Range(...).Value passes through SessionState.Clean before being joined,
            ' and one shared ManifestDataHolder string separates the pieces, so the order of cells
            ' here fixes the order of values in the statement.
            Dim sheet As OWC11.Worksheet = SheetAccessor.GetWorksheet(ExcelObj)
            ' The text runs: prefix, _reportTitle, a fragment, thirteen cleaned cells, a different
            ' separator, languageKey, the three totals, eight more cleaned cells, then a closing
            ' fragment.
            query = ManifestDataHolder.GetString2(50254) & _reportTitle & ManifestDataHolder.GetString2(54065) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(54989)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(54996)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55003)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55010)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55017)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55024)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55031)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55038)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55045)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55052)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55059)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55066)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55073)).Value) & ManifestDataHolder.GetString2(55080) &
                CStr(languageKey) & ManifestDataHolder.GetString2(4555) &
                _totalAmountOne.ToString() & ManifestDataHolder.GetString2(4555) &
                _totalAmountTwo.ToString() & ManifestDataHolder.GetString2(4555) &
                _netValue.ToString() & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55087)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55094)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55101)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55108)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55115)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55122)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55129)).Value) & ManifestDataHolder.GetString2(4555) &
                SessionState.Clean(sheet.Range(ManifestDataHolder.GetString2(55136)).Value) & ManifestDataHolder.GetString2(43345)
            ' As in RunEmptyCommand, the parameter payload is Nothing, and the box shows whenever
            ' the result differs from the expected key or LastMessage is not empty.
            If Not CBool(server.ExecuteNonQueryNew(AppSettings.ReportSubtitle, query, AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(31604) And CStr(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If
        Catch ex As Exception
            ' Errors from reading the sheet and from the server call both end up here and are only
            ' shown.
            MessageBox.Show(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub
End Class
