Imports System.IO
Imports App

Partial Public Class login
    Inherits Form

    ''' <summary>
    ''' Sets up the session for the year in cmbYr, then runs the common steps at the end of the
    ''' method. A caller that omits cmbYr gets 0 and lands in the first branch, and a caller that
    ''' omits cmbObj writes Nothing to the selection file. Each year value is read from
    ''' ManifestKeyHolder at run time, and the branches are tested top to bottom, so the first match
    ''' wins. A year key that returned 0 would be taken by the first branch, and two keys that
    ''' returned the same value would leave the later branch unreachable. The branches are near
    ''' copies of one another, so a change to a shared step has to be repeated in every branch.
    ''' </summary>
    Sub btn_Ok_Click(sender As Object, e As EventArgs, Optional ByVal cmbYr As Integer = 0, Optional ByVal cmbObj As Object = Nothing)
        ' The first branch is chosen by the literal 0, not by a ManifestKeyHolder lookup, so its
        ' selector is the only one fixed in the code. Each ElseIf below reads its key when it is
        ' tested, so reaching the last branch first makes one GetInt call for every earlier
        ' selector.
        If cmbYr = 0 Then
            ' _validated is set before the demo gate, so it keeps this value even when the gate
            ' exits.
            _validated = ManifestKeyHolder.GetInt(198320) <> 0
            ' Both sides are turned into 0 or 1 before they are compared with the
            ' ManifestKeyHolder values, so the gate can fire only when those values are 0 or 1.
            ' VB's And does not short-circuit, so IsYearActivated is called even when the demo
            ' flag alone decides the result. Exit Sub skips everything after the If chain: the
            ' form stays open, the currency format is not recomputed and the year form is not
            ' disposed.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(198324)), 1, 0) = ManifestKeyHolder.GetInt(198328) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(198332)) Then
                ' Every year's gate shows this same message string; only the style value differs
                ' per branch.
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(198336))
                ' Returning here happens before the selection file is opened, so the file keeps
                ' what the last completed branch wrote. DefaultDateFormat, DefaultNumberFormat,
                ' ReportFileName and ConnectionString also keep the values from the previous
                ' completed run.
                Exit Sub
            End If
            ' DefaultDateFormat and DefaultNumberFormat form a chain across the branches. Each
            ' later branch sets DefaultNumberFormat from the string the branch before it used for
            ' DefaultDateFormat. The string assigned here shows up again as DefaultNumberFormat in
            ' the next branch, so a changed key has to be changed in both places.
            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(42025)
            ' Key 349754 is the only number-format string that no branch also uses as a date
            ' format, so the chain starts here. Key 42025 is the date string here and the number
            ' string in the second branch, and 108612 is the date string there and the number
            ' string in the third, continuing up to 117798 in the last branch. After this branch,
            ' the currency step below converts the key-349754 string.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(349754)
            ' In this branch the menu is shown before the company info loads and before any
            ' connection is made. The later branches show it only after the database update.
            FormRegistry.MainForm.ShowMenuFor2011(Nothing)
            ' LoadCompanyInfo runs before this branch assigns ReportFileName, InputFile and
            ' ConnectionString, so any of those fields it reads still hold values from an earlier
            ' click or from startup. Both format fields, however, already hold this branch's
            ' strings.
            LoadCompanyInfo()

            ' ReportFileName joins string 57823, the application path and string 101818. The later
            ' branches keep the first two pieces and swap the last for the string they also put
            ' into their CheckIfExists name, for example 171400 in the second branch and 350751 in
            ' the last. Only this branch uses 101818, and it makes no existence check.
            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(101818)
            ' InputFile is built from the same pieces that ConnectionCache.Store receives and that
            ' InitialiseConn appends to ReportFileName below. The later branches rebuild this
            ' suffix when InputFile is empty, so the three have to stay identical.
            AppSettings.InputFile = ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517)
            ' Each branch assigns its own ConnectionString string. InitialiseConn does not take
            ' this field as an argument.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(349735)
            ' Only this branch calls ConnectionCache.Store. In a session that never selects it,
            ' this method never stores the suffix, even though later branches rebuild the same
            ' suffix when InputFile is empty.
            ConnectionCache.Store(ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517))

            ' Nothing in this method assigns ReportSubtitle, so it must already hold its value
            ' when the button is clicked.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(198340))
            ' Only this branch uses UpdateDatabase2011, which takes SessionTimeout and no format
            ' string.
            _remoteServer.UpdateDatabase2011(AppSettings.ReportSubtitle, AppSettings.SessionTimeout, AppSettings.LastMessage)
            ' The selection file is opened, written and closed within the branch. cmbObj is
            ' written before the setup block, and because both writes go to one stream the file
            ' keeps that order.
            Dim oSW As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(198344) <> 0)
            ' The value is written only after InitialiseConn and UpdateDatabase2011 have returned.
            ' The If chain has no Try around it, so an exception from either call leaves the
            ' handler before this write and before CloseForm.
            StreamValueWriter.WriteValue(oSW, cmbObj)
            ' Flush comes before CloseWriter, the same order in every branch, so the text is
            ' pushed out while the writer is still open.
            WriterFlusher.Flush(oSW)
            ' Nothing later in this method opens the selection file again, so the single value
            ' written above is all this click writes to it.
            WriterCloser.CloseWriter(oSW)

            ' Execution continues past this call into the currency-format step and the Try block
            ' at the end of the method.
            FormCloser.CloseForm(Me)

        ElseIf cmbYr = ManifestKeyHolder.GetInt(198348) Then
            ' Each branch reads its own key for _validated, so the flag's value after a click
            ' depends on which branch ran. Any nonzero key value gives True, and zero gives False.
            _validated = ManifestKeyHolder.GetInt(198352) <> 0
            ' Apart from its result, IsYearActivated writes a log line with MaxYearAllowed_New and
            ' sets _flagTwo to False on every call, so those effects happen whether or not this
            ' gate fires. A year value of 2012 is decided there by Is2012Activated,
            ' IsActivatedForAllYears or IsDemo, and a value of 2011 by Is2011Activated in place of
            ' the 2012 flag.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(198356)), 1, 0) = ManifestKeyHolder.GetInt(198360) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(198364)) Then
                ' MsgBox waits until the user closes it. The style is the integer from key 198368,
                ' and the text key is the one every gate uses.
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(198368))
                ' Leaving here also skips CheckIfExists, so for a gated year neither the table
                ' copy nor the LastMessage dialog runs.
                Exit Sub
            End If
            ' The tables are created and copied only when both the existence result and the
            ' LastMessage comparison match their ManifestKeyHolder values. CheckIfExists receives
            ' LastMessage, and both this test and the ElseIf read LastMessage after that call. The
            ' name checked is built from this year's string, the user name and the same suffix
            ' used for InputFile.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(171400) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(198372) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(198376) <> 0) = ManifestKeyHolder.GetInt(198380)) Then
                ' The second argument is the same string assigned to DefaultDateFormat just below.
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(108612))
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(198384) <> 0) <> 0 Then
                ' A non-empty LastMessage is shown but does not stop the setup. The branch still
                ' loads the company, connects and updates the database.
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If
            ' These fields are set before the database update because the later branches pass
            ' DefaultDateFormat to UpdateDatabaseCommon and the title bar reads both fields.
            ' DefaultNumberFormat takes the string the first branch used for its
            ' DefaultDateFormat.
            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(108612)
            ' This branch's pair is the date format from key 108612 and the number format from key
            ' 42025. After this branch, the currency step below converts the key-42025 string,
            ' which was the date format in the first branch.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(42025)
            ' When LoadCompanyInfo runs here, both formats already hold this branch's strings.
            ' ReportFileName, ReportFolder and ConnectionString still hold their previous values,
            ' because this branch assigns them only after the call returns.
            LoadCompanyInfo()

            ' From here on, ReportFileName is the prefix for the InitialiseConn target. In this
            ' branch and the next two it is set after LoadCompanyInfo.
            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(171400)
            ' The first branch never sets ReportFolder; only this branch and the later ones do.
            ' This branch and the next two share one folder string.
            AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(95705)
            ' Key 120427 starts a run of per-branch connection-string keys that rise by 31 from
            ' one branch to the next and end at 120861 in the last branch. The first branch uses
            ' 349735 instead.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120427)

            ' When InputFile is empty, the target falls back to the suffix the first branch stores
            ' in InputFile. Otherwise the stored InputFile is appended to this year's
            ' ReportFileName. Both arms then run the same update.
            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(198388) <> 0) = 0 Then
                ' Traced for this branch, the target is string 57823, the application path, string
                ' 171400, string 90135, SessionTimeout as text and string 45517. The final
                ' argument comes from key 198392 here and from key 198396 in the Else arm, so the
                ' two arms can differ in it as well as in the target.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(198392))
                ' UpdateDatabase2012 takes no format argument, unlike UpdateDatabaseCommon in the
                ' later branches.
                _remoteServer.UpdateDatabase2012(AppSettings.ReportSubtitle, AppSettings.LastMessage)
            Else
                ' InputFile is appended as it stands, with no year-specific suffix added.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(198396))
                ' Both arms end with this same call, so the arm chosen changes only what
                ' InitialiseConn receives.
                _remoteServer.UpdateDatabase2012(AppSettings.ReportSubtitle, AppSettings.LastMessage)
            End If

            ' Here the menu is shown after the database update, unlike in the first branch.
            FormRegistry.MainForm.ShowMenuFor2012(Nothing)

            ' The file path, the application path followed by string 350238, is the same in every
            ' branch. Only the key that supplies the Boolean second argument changes, here 198400.
            Dim oSW2 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(198400) <> 0)
            ' This write follows ShowMenuFor2012, so an exception while the menu is built leaves
            ' the selection file untouched.
            StreamValueWriter.WriteValue(oSW2, cmbObj)
            WriterFlusher.Flush(oSW2)
            ' The writer is closed before CloseForm and before Shutdown.Run at the end of the
            ' method, so the file is already released when those run.
            WriterCloser.CloseWriter(oSW2)

            ' The method then goes on to the currency step, which after this branch converts the
            ' key-42025 number format set above.
            FormCloser.CloseForm(Me)
        ElseIf cmbYr = ManifestKeyHolder.GetInt(198404) Then
            ' From this branch on, the steps follow one pattern: demo gate, table copy, formats,
            ' company info, paths, connection, update, title bar, menu and saved selection. Only
            ' the ManifestKeyHolder keys and the report-folder rule change.
            _validated = ManifestKeyHolder.GetInt(198408) <> 0
            ' Worked case: outside demo mode, with IsYearActivated returning False, both sides
            ' become 0, so the message appears only if keys 198416 and 198420 both hold 0. In a
            ' demo session the right side is 1 and needs key 198420 to hold 1, so the result of
            ' IsYearActivated then matters only through key 198416.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(198412)), 1, 0) = ManifestKeyHolder.GetInt(198416) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(198420)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(198424))
                Exit Sub
            End If
            ' The check name uses string 350263, the same last piece that ReportFileName takes
            ' below. If the existence test fails while LastMessage is empty, neither arm runs: no
            ' tables are copied, no dialog appears, and the branch carries on to the formats.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350263) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(198428) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(198432) <> 0) = ManifestKeyHolder.GetInt(198436)) Then
                ' This copies into this year's tables using the string that becomes
                ' DefaultDateFormat below. This branch does not set _compCreated.
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117681))
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(198440) <> 0) <> 0 Then
                ' MessageBox.Show waits for the user, so the rest of this branch's setup,
                ' including the database update, runs only after the dialog is closed.
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If
            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117681)
            ' The pair here is date 117681 and number 108612. The next branch uses 117690 and
            ' 117681, so changing key 117681 here without changing that branch's number format
            ' would break the link between the two.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(108612)
            LoadCompanyInfo()

            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350263)
            ' The folder is assigned here without a condition, using string 95705. From the fifth
            ' branch on, the folder depends on RowCount or Encoding instead.
            AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(95705)
            ' The connection key is 120458, 31 above the second branch's key.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120458)

            ' InputFile goes through StringConverter2.AsString before it is compared with the
            ' empty string, while LastMessage and Encoding are passed as they are. The third
            ' argument is the key-198444 value turned into a Boolean.
            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(198444) <> 0) = 0 Then
                ' Traced target: string 57823, the path, string 350263, string 90135,
                ' SessionTimeout as text, then string 45517.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(198448))
                ' DefaultDateFormat was set a few lines above. Moving that assignment below this
                ' call would pass the previous year's value.
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                ' If InputFile still holds what the first branch stored and SessionTimeout has not
                ' changed since, this target is the same as the If arm's. The arms then differ
                ' only in the last argument, key 198452 here against key 198448 above.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(198452))
                ' This call is identical in both arms, so UpdateDatabaseCommon always receives the
                ' date format set just above for this branch.
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If

            ' The four ProductType arms currently build the same text, so a change meant for every
            ' product has to be made in each arm. The title reads DefaultNumberFormat and
            ' DefaultDateFormat, so it has to come after they are set.
            If FormRegistry.MainForm IsNot Nothing Then
                ' The first and second branches never assign MainForm.Text, so after either of
                ' them the title shows whatever was set earlier. The ProductType tests here run in
                ' order, and the first match wins.
                If XBRL.ProductType = ManifestKeyHolder.GetInt(198456) Then
                    ' Traced title: string 147939, ColumnWidthMin, 3022, ColumnWidthMax, 147960,
                    ' ServerName, 147965, GroupName, 147972, the key-108612 number format, 147983,
                    ' the key-117681 date format, then 43345.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(198516) Or XBRL.ProductType = ManifestKeyHolder.GetInt(198520) Then
                    ' A ProductType equal to key 198516 or key 198520 lands here. VB's Or
                    ' evaluates both GetInt calls even when the first one already matches.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(198580) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345)
                Else
                    ' The Else takes every ProductType that matched none of the keys above, so the
                    ' title is set whenever MainForm is registered.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345)
                End If
            End If

            ' From this branch on, the menu is shown after the title, so it is built once the
            ' title already shows the new formats.
            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            ' The Boolean argument here comes from key 198696.
            Dim oSW2 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(198696) <> 0)
            StreamValueWriter.WriteValue(oSW2, cmbObj)
            WriterFlusher.Flush(oSW2)
            WriterCloser.CloseWriter(oSW2)
            ' After this branch, the currency step converts the key-108612 string.
            FormCloser.CloseForm(Me)
        ElseIf cmbYr = ManifestKeyHolder.GetInt(198700) Then
            _validated = ManifestKeyHolder.GetInt(198704) <> 0
            ' Traced through IsYearActivated: for any year value of 2013 or above, the result
            ' depends only on MaxYearAllowed_New and IsDemo. Outside demo mode, a year of 2014
            ' passes with MaxYearAllowed_New at 2014 and fails at 2013. The gate compares that
            ' result with key 198712 and IsDemo with key 198716.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(198708)), 1, 0) = ManifestKeyHolder.GetInt(198712) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(198716)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(198720))
                Exit Sub
            End If
            ' The existence name's middle piece is string 350296, which ReportFileName reuses
            ' below.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350296) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(198724) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(198728) <> 0) = ManifestKeyHolder.GetInt(198732)) Then
                ' The copy receives the key-117690 string, which also becomes this branch's date
                ' format.
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117690))
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(198736) <> 0) <> 0 Then
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If
            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117690)
            ' The pair here is date 117690 and number 117681, so the title below shows the third
            ' branch's date string as this branch's number format.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(117681)
            LoadCompanyInfo()

            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350296)
            ' This is the last branch that uses the fixed folder string 95705. The next branch
            ' chooses its folder by RowCount.
            AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(95705)
            ' The connection key is 120489.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120489)

            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(198740) <> 0) = 0 Then
                ' Traced target: 57823, the path, 350296, 90135, SessionTimeout as text, then
                ' 45517. The last argument comes from key 198744.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(198744))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                ' The Else arm appends the stored InputFile and passes key 198748 instead.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(198748))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If

            ' The title layout is the same as in the branch above but uses new lookup keys 198752,
            ' 198812, 198816 and 198876. Only the two format strings in the text change, to the
            ' key-117681 and key-117690 strings.
            If FormRegistry.MainForm IsNot Nothing Then
                If XBRL.ProductType = ManifestKeyHolder.GetInt(198752) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(198812) Or XBRL.ProductType = ManifestKeyHolder.GetInt(198816) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(198876) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345)
                Else
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345)
                End If
            End If
            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            ' The Boolean argument comes from key 198992.
            Dim oSW3 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(198992) <> 0)
            StreamValueWriter.WriteValue(oSW3, cmbObj)
            WriterFlusher.Flush(oSW3)
            WriterCloser.CloseWriter(oSW3)
            ' After this branch, the currency step converts the key-117681 string.
            FormCloser.CloseForm(Me)
        ElseIf cmbYr = ManifestKeyHolder.GetInt(198996) Then
            _validated = ManifestKeyHolder.GetInt(199000) <> 0
            ' In a demo session the right side is 1, so if key 199012 holds anything other than 1
            ' the gate cannot fire in demo mode, whatever IsYearActivated returns.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(199004)), 1, 0) = ManifestKeyHolder.GetInt(199008) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(199012)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(199016))
                Exit Sub
            End If
            ' The check name's middle piece is string 350329, which ReportFileName also uses
            ' below.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350329) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(199020) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(199024) <> 0) = ManifestKeyHolder.GetInt(199028)) Then
                ' The copy receives the key-117699 string, which also becomes this branch's date
                ' format.
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117699))
                ' From this branch on, _compCreated is set only on the path that ran
                ' CreateCompAndCopyTables. The other paths leave it as it was.
                _compCreated = ManifestKeyHolder.GetInt(199032) <> 0
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(199036) <> 0) <> 0 Then
                ' The dialog shows LastMessage as it stands after CheckIfExists, and the setup
                ' goes on once the user closes it.
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If
            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117699)
            ' The pair here is date 117699 and number 117690.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(117690)

            ' From this branch on, ReportFileName is set before LoadCompanyInfo rather than after
            ' it.
            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350329)
            ' At this point LoadCompanyInfo sees this branch's ReportFileName and both formats,
            ' while ReportFolder and ConnectionString still hold earlier values.
            LoadCompanyInfo()
            ' RowCount is read after LoadCompanyInfo; moving this test above that call would read
            ' the value from before it. When RowCount matches neither value, ReportFolder is not
            ' assigned and keeps whatever it held before.
            If AppSettings.RowCount = ManifestKeyHolder.GetInt(199040) Then
                ' A RowCount equal to key 199040 selects folder string 276114. If keys 199040 and
                ' 199044 held the same value, the ElseIf below could never be chosen.
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(276114)
            ElseIf AppSettings.RowCount = ManifestKeyHolder.GetInt(199044) Then
                ' A RowCount equal to key 199044 selects folder string 276288.
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(276288)
            End If
            ' The connection key is 120520.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120520)

            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(199048) <> 0) = 0 Then
                ' Traced target: 57823, the path, 350329, 90135, SessionTimeout as text, then
                ' 45517. The last argument comes from key 199052.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(199052))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(199056))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If
            ' This runs only in this branch and the next, after the connection is initialised and
            ' the update has run.
            LoadConfigTables()

            If FormRegistry.MainForm IsNot Nothing Then
                If XBRL.ProductType = ManifestKeyHolder.GetInt(199060) Then
                    ' The title ends with one of two strings chosen by RowCount. IIf evaluates
                    ' both GetString2 calls before choosing. A RowCount that matched neither
                    ' folder rule above still gets the second string here.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345) &
                        IIf(AppSettings.RowCount = ManifestKeyHolder.GetInt(199120), ManifestDataHolder.GetString2(350362), ManifestDataHolder.GetString2(350381))
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(199124) Or XBRL.ProductType = ManifestKeyHolder.GetInt(199128) Then
                    ' Each title arm tests RowCount against its own key (199120, 199188, 199252
                    ' and 199312), and none of them is the folder rule's 199040 or 199044. For one
                    ' RowCount, the title suffix and the chosen folder can therefore follow
                    ' different matches.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345) &
                        IIf(AppSettings.RowCount = ManifestKeyHolder.GetInt(199188), ManifestDataHolder.GetString2(350362), ManifestDataHolder.GetString2(350381))
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(199192) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345) &
                        IIf(AppSettings.RowCount = ManifestKeyHolder.GetInt(199252), ManifestDataHolder.GetString2(350362), ManifestDataHolder.GetString2(350381))
                Else
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345) &
                        IIf(AppSettings.RowCount = ManifestKeyHolder.GetInt(199312), ManifestDataHolder.GetString2(350362), ManifestDataHolder.GetString2(350381))
                End If
            End If
            ' In this branch the menu comes after LoadConfigTables and the title.
            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            Dim oSW4 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(199316) <> 0)
            ' The Boolean used to open the file comes from key 199316.
            StreamValueWriter.WriteValue(oSW4, cmbObj)
            WriterFlusher.Flush(oSW4)
            WriterCloser.CloseWriter(oSW4)
            ' After this branch, the currency step converts the key-117690 string.
            FormCloser.CloseForm(Me)
        ElseIf cmbYr = ManifestKeyHolder.GetInt(199320) Then
            ' This branch reads _validated from key 199324.
            _validated = ManifestKeyHolder.GetInt(199324) <> 0
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(199328)), 1, 0) = ManifestKeyHolder.GetInt(199332) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(199336)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(199340))
                Exit Sub
            End If
            ' The check name's middle piece is string 350400, the same one ReportFileName takes
            ' below.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350400) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(199344) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(199348) <> 0) = ManifestKeyHolder.GetInt(199352)) Then
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117708))
                ' This assignment runs only after the copy call returns, so an exception from
                ' CreateCompAndCopyTables leaves _compCreated as it was.
                _compCreated = ManifestKeyHolder.GetInt(199356) <> 0
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(199360) <> 0) <> 0 Then
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117708)
            ' The pair here is date 117708 and number 117699.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(117699)

            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350400)
            LoadCompanyInfo()
            ' This uses the same RowCount rule as the branch above with its own folder strings. An
            ' unmatched RowCount again leaves ReportFolder unchanged.
            If AppSettings.RowCount = ManifestKeyHolder.GetInt(199364) Then
                ' A RowCount equal to key 199364 selects folder string 276198, not the fifth
                ' branch's 276114.
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(276198)
            ElseIf AppSettings.RowCount = ManifestKeyHolder.GetInt(199368) Then
                ' A RowCount equal to key 199368 selects folder string 276384.
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(276384)
            End If
            ' The connection key is 120551.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120551)

            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(199372) <> 0) = 0 Then
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(199376))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(199380))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If
            ' LoadConfigTables is in the same position as in the fifth branch: after
            ' UpdateDatabaseCommon and before the title.
            LoadConfigTables()
            If FormRegistry.MainForm IsNot Nothing Then
                If XBRL.ProductType = ManifestKeyHolder.GetInt(199384) Then
                    ' Here the title's RowCount keys are 199444, 199512, 199576 and 199636,
                    ' separate from the folder keys 199364 and 199368.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345) &
                        IIf(AppSettings.RowCount = ManifestKeyHolder.GetInt(199444), ManifestDataHolder.GetString2(350362), ManifestDataHolder.GetString2(350381))
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(199448) Or XBRL.ProductType = ManifestKeyHolder.GetInt(199452) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345) &
                        IIf(AppSettings.RowCount = ManifestKeyHolder.GetInt(199512), ManifestDataHolder.GetString2(350362), ManifestDataHolder.GetString2(350381))
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(199516) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345) &
                        IIf(AppSettings.RowCount = ManifestKeyHolder.GetInt(199576), ManifestDataHolder.GetString2(350362), ManifestDataHolder.GetString2(350381))
                Else
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(43345) &
                        IIf(AppSettings.RowCount = ManifestKeyHolder.GetInt(199636), ManifestDataHolder.GetString2(350362), ManifestDataHolder.GetString2(350381))
                End If
            End If

            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            ' The name oSW5 is used again in the next branch. Each declaration is scoped to its
            ' own ElseIf block, so the two do not clash.
            Dim oSW5 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(199640) <> 0)
            StreamValueWriter.WriteValue(oSW5, cmbObj)
            WriterFlusher.Flush(oSW5)
            WriterCloser.CloseWriter(oSW5)
            ' After this branch, the currency step converts the key-117699 string.
            FormCloser.CloseForm(Me)

        ElseIf cmbYr = ManifestKeyHolder.GetInt(199644) Then
            _validated = ManifestKeyHolder.GetInt(199648) <> 0
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(199652)), 1, 0) = ManifestKeyHolder.GetInt(199656) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(199660)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(199664))
                Exit Sub
            End If
            ' The check name's middle piece is string 350433.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350433) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(199668) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(199672) <> 0) = ManifestKeyHolder.GetInt(199676)) Then
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117717))
                ' This branch's _compCreated value comes from key 199680.
                _compCreated = ManifestKeyHolder.GetInt(199680) <> 0
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(199684) <> 0) <> 0 Then
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117717)
            ' The pair here is date 117717 and number 117708.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(117708)
            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350433)
            LoadCompanyInfo()
            ' Encoding is read after LoadCompanyInfo. Unlike the RowCount rule, the Else arm
            ' always assigns ReportFolder, so every Encoding value gets a folder. The three folder
            ' strings are shared by all branches from here on.
            If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(75928), ManifestKeyHolder.GetInt(199688) <> 0) = 0 Then
                ' An Encoding equal to string 75928 selects folder 82586. The Boolean third
                ' argument comes from key 199688.
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82586)
            ElseIf App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(199692) <> 0) = 0 Then
                ' This test runs only when the first did not match. An Encoding equal to string
                ' 21578 selects folder 161753.
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(161753)
            Else
                ' Any other Encoding, including one equal to neither string, selects folder 82641.
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82641)
            End If
            ' The connection key is 120582.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120582)

            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(199696) <> 0) = 0 Then
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(199700))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(199704))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If
            If FormRegistry.MainForm IsNot Nothing Then
                ' The title arms here are tested against keys 199708, 199768, 199772 and 199832.
                If XBRL.ProductType = ManifestKeyHolder.GetInt(199708) Then
                    ' From this branch on, the title ends with a different closing string and has
                    ' no RowCount part.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(199768) Or XBRL.ProductType = ManifestKeyHolder.GetInt(199772) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(199832) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                Else
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                End If
            End If

            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            ' The Boolean argument comes from key 199948. This oSW5 is a separate block-scoped
            ' variable from the one in the branch above.
            Dim oSW5 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(199948) <> 0)
            StreamValueWriter.WriteValue(oSW5, cmbObj)
            WriterFlusher.Flush(oSW5)
            WriterCloser.CloseWriter(oSW5)
            ' After this branch, the currency step converts the key-117708 string.
            FormCloser.CloseForm(Me)
        ElseIf cmbYr = ManifestKeyHolder.GetInt(199952) Then
            _validated = ManifestKeyHolder.GetInt(199956) <> 0
            ' The gate keys here are 199960, 199964 and 199968, and the message style comes from
            ' 199972.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(199960)), 1, 0) = ManifestKeyHolder.GetInt(199964) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(199968)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(199972))
                Exit Sub
            End If
            ' The check name's middle piece is string 350487. When CheckIfExists returns True, the
            ' left side is 1 and must equal key 199976; the right side compares the LastMessage
            ' result with key 199984.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350487) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(199976) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(199980) <> 0) = ManifestKeyHolder.GetInt(199984)) Then
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117726))
                _compCreated = ManifestKeyHolder.GetInt(199988) <> 0
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(199992) <> 0) <> 0 Then
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117726)
            ' The pair here is date 117726 and number 117717.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(117717)
            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350487)
            ' ReportFileName is already set from string 350487 when LoadCompanyInfo runs, and the
            ' Encoding test below reads Encoding only after the call returns.
            LoadCompanyInfo()
            If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(75928), ManifestKeyHolder.GetInt(199996) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82586)
            ElseIf App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(200000) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(161753)
            Else
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82641)
            End If
            ' The connection key is 120613.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120613)

            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(200004) <> 0) = 0 Then
                ' Traced target: 57823, the path, 350487, 90135, SessionTimeout as text, then
                ' 45517. The last argument comes from key 200008.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(200008))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                ' When InputFile is not empty, this arm passes key 200012 and the target ends with
                ' InputFile as stored.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(200012))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If
            If FormRegistry.MainForm IsNot Nothing Then
                If XBRL.ProductType = ManifestKeyHolder.GetInt(200016) Then
                    ' A ProductType that matches key 200016 takes this arm even if it also equals
                    ' a later key, because the tests run in order.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(200076) Or XBRL.ProductType = ManifestKeyHolder.GetInt(200080) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(200140) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                Else
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                End If
            End If

            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            ' The Boolean argument comes from key 200256. oSW6 is declared only in this branch.
            Dim oSW6 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(200256) <> 0)
            StreamValueWriter.WriteValue(oSW6, cmbObj)
            WriterFlusher.Flush(oSW6)
            WriterCloser.CloseWriter(oSW6)
            ' After this branch, the currency step converts the key-117717 string.
            FormCloser.CloseForm(Me)
        ElseIf cmbYr = ManifestKeyHolder.GetInt(200260) Then
            _validated = ManifestKeyHolder.GetInt(200264) <> 0
            ' A demo session with IsYearActivated returning True makes both sides 1, so the gate
            ' fires in that case only if keys 200272 and 200276 both hold 1.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(200268)), 1, 0) = ManifestKeyHolder.GetInt(200272) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(200276)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(200280))
                Exit Sub
            End If
            ' The check name's middle piece is string 350520.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350520) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(200284) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(200288) <> 0) = ManifestKeyHolder.GetInt(200292)) Then
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117735))
                ' This branch's _compCreated value comes from key 200296.
                _compCreated = ManifestKeyHolder.GetInt(200296) <> 0
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(200300) <> 0) <> 0 Then
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117735)
            ' The pair here is date 117735 and number 117726.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(117726)
            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350520)
            LoadCompanyInfo()
            ' The Boolean that governs the Encoding comparison comes from key 200304 here and from
            ' key 200308 in the second test.
            If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(75928), ManifestKeyHolder.GetInt(200304) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82586)
            ElseIf App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(200308) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(161753)
            Else
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82641)
            End If
            ' The connection key is 120644.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120644)

            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(200312) <> 0) = 0 Then
                ' Traced target: 57823, the path, 350520, 90135, SessionTimeout as text, then
                ' 45517. The last argument comes from key 200316.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(200316))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                ' The Else arm passes key 200320.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(200320))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If
            If FormRegistry.MainForm IsNot Nothing Then
                If XBRL.ProductType = ManifestKeyHolder.GetInt(200324) Then
                    ' The title arms here are tested against keys 200324, 200384, 200388 and
                    ' 200448.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(200384) Or XBRL.ProductType = ManifestKeyHolder.GetInt(200388) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(200448) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                Else
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                End If
            End If

            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            ' The name oSW7 appears in this branch and every later one. Each is scoped to its own
            ' ElseIf block, so the names do not conflict. This one opens with the Boolean from key
            ' 200564.
            Dim oSW7 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(200564) <> 0)
            StreamValueWriter.WriteValue(oSW7, cmbObj)
            WriterFlusher.Flush(oSW7)
            WriterCloser.CloseWriter(oSW7)
            ' After this branch, the currency step converts the key-117726 string.
            FormCloser.CloseForm(Me)

        ElseIf cmbYr = ManifestKeyHolder.GetInt(200568) Then
            _validated = ManifestKeyHolder.GetInt(200572) <> 0
            ' The year value checked here comes from key 200576 and is read again on every click,
            ' so a change in that key changes the year this branch tests.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(200576)), 1, 0) = ManifestKeyHolder.GetInt(200580) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(200584)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(200588))
                Exit Sub
            End If
            ' The check name's middle piece is string 350553.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350553) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(200592) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(200596) <> 0) = ManifestKeyHolder.GetInt(200600)) Then
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117744))
                _compCreated = ManifestKeyHolder.GetInt(200604) <> 0
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(200608) <> 0) <> 0 Then
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117744)
            ' The pair here is date 117744 and number 117735.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(117735)
            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350553)
            LoadCompanyInfo()
            If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(75928), ManifestKeyHolder.GetInt(200612) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82586)
            ElseIf App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(200616) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(161753)
            Else
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82641)
            End If
            ' The connection key is 120675.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120675)

            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(200620) <> 0) = 0 Then
                ' Traced target: 57823, the path, 350553, 90135, SessionTimeout as text, then
                ' 45517. The last argument comes from key 200624.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(200624))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                ' The Else arm passes key 200628.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(200628))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If
            If FormRegistry.MainForm IsNot Nothing Then
                If XBRL.ProductType = ManifestKeyHolder.GetInt(200632) Then
                    ' The title arms here are tested against keys 200632, 200692, 200696 and
                    ' 200756.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(200692) Or XBRL.ProductType = ManifestKeyHolder.GetInt(200696) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(200756) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                Else
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                End If
            End If

            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            ' The Boolean argument comes from key 200872.
            Dim oSW7 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(200872) <> 0)
            StreamValueWriter.WriteValue(oSW7, cmbObj)
            WriterFlusher.Flush(oSW7)
            WriterCloser.CloseWriter(oSW7)
            ' After this branch, the currency step converts the key-117735 string.
            FormCloser.CloseForm(Me)
        ElseIf cmbYr = ManifestKeyHolder.GetInt(200876) Then
            _validated = ManifestKeyHolder.GetInt(200880) <> 0
            ' If IsDemo is True and key 200892 holds anything other than 1, the right-hand test
            ' fails, so this gate cannot fire in demo mode.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(200884)), 1, 0) = ManifestKeyHolder.GetInt(200888) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(200892)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(200896))
                Exit Sub
            End If
            ' The check name's middle piece is string 350586.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350586) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(200900) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(200904) <> 0) = ManifestKeyHolder.GetInt(200908)) Then
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117753))
                _compCreated = ManifestKeyHolder.GetInt(200912) <> 0
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(200916) <> 0) <> 0 Then
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117753)
            ' The pair here is date 117753 and number 117744.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(117744)
            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350586)
            LoadCompanyInfo()
            If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(75928), ManifestKeyHolder.GetInt(200920) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82586)
            ElseIf App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(200924) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(161753)
            Else
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82641)
            End If
            ' The connection key is 120706.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120706)

            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(200928) <> 0) = 0 Then
                ' Traced target: 57823, the path, 350586, 90135, SessionTimeout as text, then
                ' 45517. The last argument comes from key 200932.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(200932))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                ' The Else arm passes key 200936.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(200936))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If
            If FormRegistry.MainForm IsNot Nothing Then
                If XBRL.ProductType = ManifestKeyHolder.GetInt(200940) Then
                    ' The title arms here are tested against keys 200940, 201000, 201004 and
                    ' 201064.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(201000) Or XBRL.ProductType = ManifestKeyHolder.GetInt(201004) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(201064) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                Else
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                End If
            End If

            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            ' The Boolean argument comes from key 201180.
            Dim oSW7 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(201180) <> 0)
            StreamValueWriter.WriteValue(oSW7, cmbObj)
            WriterFlusher.Flush(oSW7)
            WriterCloser.CloseWriter(oSW7)
            ' After this branch, the currency step converts the key-117744 string.
            FormCloser.CloseForm(Me)
        ElseIf cmbYr = ManifestKeyHolder.GetInt(201184) Then
            _validated = ManifestKeyHolder.GetInt(201188) <> 0
            ' The gate keys here are 201192, 201196 and 201200, and the message style comes from
            ' 201204.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(201192)), 1, 0) = ManifestKeyHolder.GetInt(201196) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(201200)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(201204))
                Exit Sub
            End If
            ' The check name's middle piece is string 350619. If CheckIfExists matches key 201208
            ' but LastMessage does not match key 201216, the ElseIf shows a non-empty LastMessage
            ' and skips the copy.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350619) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(201208) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(201212) <> 0) = ManifestKeyHolder.GetInt(201216)) Then
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117762))
                _compCreated = ManifestKeyHolder.GetInt(201220) <> 0
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(201224) <> 0) <> 0 Then
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117762)
            ' The pair here is date 117762 and number 117753.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(117753)
            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350619)
            LoadCompanyInfo()
            If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(75928), ManifestKeyHolder.GetInt(201228) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82586)
            ElseIf App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(201232) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(161753)
            Else
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82641)
            End If
            ' The connection key is 120737.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120737)

            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(201236) <> 0) = 0 Then
                ' Traced target: 57823, the path, 350619, 90135, SessionTimeout as text, then
                ' 45517. The last argument comes from key 201240.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(201240))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                ' The Else arm passes key 201244.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(201244))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If
            If FormRegistry.MainForm IsNot Nothing Then
                If XBRL.ProductType = ManifestKeyHolder.GetInt(201248) Then
                    ' The title arms here are tested against keys 201248, 201308, 201312 and
                    ' 201372.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(201308) Or XBRL.ProductType = ManifestKeyHolder.GetInt(201312) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(201372) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                Else
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                End If
            End If

            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            ' The Boolean argument comes from key 201488.
            Dim oSW7 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(201488) <> 0)
            StreamValueWriter.WriteValue(oSW7, cmbObj)
            WriterFlusher.Flush(oSW7)
            WriterCloser.CloseWriter(oSW7)
            ' After this branch, the currency step converts the key-117753 string.
            FormCloser.CloseForm(Me)
        ElseIf cmbYr = ManifestKeyHolder.GetInt(201492) Then
            _validated = ManifestKeyHolder.GetInt(201496) <> 0
            ' The gate keys here are 201500, 201504 and 201508, and the message style comes from
            ' 201512.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(201500)), 1, 0) = ManifestKeyHolder.GetInt(201504) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(201508)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(201512))
                Exit Sub
            End If
            ' The check name's middle piece is string 350652.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350652) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(201516) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(201520) <> 0) = ManifestKeyHolder.GetInt(201524)) Then
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117771))
                _compCreated = ManifestKeyHolder.GetInt(201528) <> 0
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(201532) <> 0) <> 0 Then
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117771)
            ' The pair here is date 117771 and number 117762.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(117762)
            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350652)
            LoadCompanyInfo()
            If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(75928), ManifestKeyHolder.GetInt(201536) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82586)
            ElseIf App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(201540) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(161753)
            Else
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82641)
            End If
            ' The connection key is 120768.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120768)

            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(201544) <> 0) = 0 Then
                ' Traced target: 57823, the path, 350652, 90135, SessionTimeout as text, then
                ' 45517. The last argument comes from key 201548.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(201548))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                ' The Else arm passes key 201552.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(201552))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If
            If FormRegistry.MainForm IsNot Nothing Then
                If XBRL.ProductType = ManifestKeyHolder.GetInt(201556) Then
                    ' The title arms here are tested against keys 201556, 201616, 201620 and
                    ' 201680.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(201616) Or XBRL.ProductType = ManifestKeyHolder.GetInt(201620) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(201680) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                Else
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                End If
            End If

            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            ' The Boolean argument comes from key 201796.
            Dim oSW7 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(201796) <> 0)
            StreamValueWriter.WriteValue(oSW7, cmbObj)
            WriterFlusher.Flush(oSW7)
            WriterCloser.CloseWriter(oSW7)
            ' After this branch, the currency step converts the key-117762 string.
            FormCloser.CloseForm(Me)
        ElseIf cmbYr = ManifestKeyHolder.GetInt(201800) Then
            _validated = ManifestKeyHolder.GetInt(201804) <> 0
            ' The gate keys here are 201808, 201812 and 201816, and the message style comes from
            ' 201820.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(201808)), 1, 0) = ManifestKeyHolder.GetInt(201812) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(201816)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(201820))
                Exit Sub
            End If
            ' The check name's middle piece is string 350685.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350685) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(201824) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(201828) <> 0) = ManifestKeyHolder.GetInt(201832)) Then
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117780))
                _compCreated = ManifestKeyHolder.GetInt(201836) <> 0
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(201840) <> 0) <> 0 Then
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117780)
            ' The pair here is date 117780 and number 117771.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(117771)
            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350685)
            LoadCompanyInfo()
            If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(75928), ManifestKeyHolder.GetInt(201844) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82586)
            ElseIf App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(201848) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(161753)
            Else
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82641)
            End If
            ' The connection key is 120799.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120799)

            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(201852) <> 0) = 0 Then
                ' Traced target: 57823, the path, 350685, 90135, SessionTimeout as text, then
                ' 45517. The last argument comes from key 201856.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(201856))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                ' The Else arm passes key 201860.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(201860))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If
            If FormRegistry.MainForm IsNot Nothing Then
                If XBRL.ProductType = ManifestKeyHolder.GetInt(201864) Then
                    ' The title arms here are tested against keys 201864, 201924, 201928 and
                    ' 201988.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(201924) Or XBRL.ProductType = ManifestKeyHolder.GetInt(201928) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(201988) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                Else
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                End If
            End If

            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            ' The Boolean argument comes from key 202104.
            Dim oSW7 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(202104) <> 0)
            StreamValueWriter.WriteValue(oSW7, cmbObj)
            WriterFlusher.Flush(oSW7)
            WriterCloser.CloseWriter(oSW7)
            ' After this branch, the currency step converts the key-117771 string.
            FormCloser.CloseForm(Me)
        ElseIf cmbYr = ManifestKeyHolder.GetInt(202108) Then
            _validated = ManifestKeyHolder.GetInt(202112) <> 0
            ' The gate keys here are 202116, 202120 and 202124, and the message style comes from
            ' 202128.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(202116)), 1, 0) = ManifestKeyHolder.GetInt(202120) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(202124)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(202128))
                Exit Sub
            End If
            ' The check name's middle piece is string 350718.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350718) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(202132) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(202136) <> 0) = ManifestKeyHolder.GetInt(202140)) Then
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117789))
                _compCreated = ManifestKeyHolder.GetInt(202144) <> 0
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(202148) <> 0) <> 0 Then
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117789)
            ' The pair here is date 117789 and number 117780. The last branch takes 117789 as its
            ' number format.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(117780)
            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350718)
            LoadCompanyInfo()
            If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(75928), ManifestKeyHolder.GetInt(202152) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82586)
            ElseIf App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(202156) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(161753)
            Else
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82641)
            End If
            ' The connection key is 120830.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120830)

            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(202160) <> 0) = 0 Then
                ' Traced target: 57823, the path, 350718, 90135, SessionTimeout as text, then
                ' 45517. The last argument comes from key 202164.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(202164))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                ' The Else arm passes key 202168.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(202168))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If
            If FormRegistry.MainForm IsNot Nothing Then
                If XBRL.ProductType = ManifestKeyHolder.GetInt(202172) Then
                    ' The title arms here are tested against keys 202172, 202232, 202236 and
                    ' 202296.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(202232) Or XBRL.ProductType = ManifestKeyHolder.GetInt(202236) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(202296) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                Else
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                End If
            End If

            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            ' The Boolean argument comes from key 202412.
            Dim oSW7 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(202412) <> 0)
            StreamValueWriter.WriteValue(oSW7, cmbObj)
            WriterFlusher.Flush(oSW7)
            WriterCloser.CloseWriter(oSW7)
            ' After this branch, the currency step converts the key-117780 string.
            FormCloser.CloseForm(Me)
        ElseIf cmbYr = ManifestKeyHolder.GetInt(202416) Then
            ' This is the last year branch. A new year belongs after it and before the Else, with
            ' its DefaultNumberFormat taken from this branch's DefaultDateFormat string and fresh
            ' keys for every lookup.
            _validated = ManifestKeyHolder.GetInt(202420) <> 0
            ' The gate keys here are 202424, 202428 and 202432, and the message style comes from
            ' 202436.
            If (If(IsYearActivated(ManifestKeyHolder.GetInt(202424)), 1, 0) = ManifestKeyHolder.GetInt(202428) And If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(202432)) Then
                Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(350147), ManifestKeyHolder.GetInt(202436))
                Exit Sub
            End If
            ' The check name's middle piece is string 350751, the last in the series of names
            ' checked by the branches.
            If (If(_remoteServer.CheckIfExists(AppPaths2.GetPath(), AppPaths2.GetPath() & ManifestDataHolder.GetString2(350751) & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppSettings.LastMessage), 1, 0) = ManifestKeyHolder.GetInt(202440) And App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(202444) <> 0) = ManifestKeyHolder.GetInt(202448)) Then
                _remoteServer.CreateCompAndCopyTables(AppSettings.UserName, ManifestDataHolder.GetString2(117798))
                _compCreated = ManifestKeyHolder.GetInt(202452) <> 0
            ElseIf App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(202456) <> 0) <> 0 Then
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(117798)
            ' The pair here is date 117798 and number 117789. 117798 is the only date string that
            ' no branch reuses as a number format.
            AppSettings.DefaultNumberFormat = ManifestDataHolder.GetString2(117789)
            AppSettings.ReportFileName = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(350751)
            ' As from the fifth branch on, ReportFileName is already set when LoadCompanyInfo
            ' runs, and the Encoding rule below reads Encoding after it.
            LoadCompanyInfo()
            If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(75928), ManifestKeyHolder.GetInt(202460) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82586)
            ElseIf App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(202464) <> 0) = 0 Then
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(161753)
            Else
                AppSettings.ReportFolder = ManifestDataHolder.GetString2(57823) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(82641)
            End If
            ' The connection key is 120861, the end of the run that rises by 31 per branch.
            AppSettings.ConnectionString = AppPaths2.GetPath() & ManifestDataHolder.GetString2(120861)

            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.InputFile), "", ManifestKeyHolder.GetInt(202468) <> 0) = 0 Then
                ' Traced target: 57823, the path, 350751, 90135, SessionTimeout as text, then
                ' 45517. The last argument comes from key 202472.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & ManifestDataHolder.GetString2(90135) & IndexFormatter.ToText(AppSettings.SessionTimeout) & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(202472))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            Else
                ' The Else arm passes key 202476.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(202476))
                _remoteServer.UpdateDatabaseCommon(AppSettings.ReportSubtitle, AppSettings.LastMessage, AppSettings.DefaultDateFormat)
            End If
            If FormRegistry.MainForm IsNot Nothing Then
                If XBRL.ProductType = ManifestKeyHolder.GetInt(202480) Then
                    ' The title arms here are tested against keys 202480, 202540, 202544 and
                    ' 202604.
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(202540) Or XBRL.ProductType = ManifestKeyHolder.GetInt(202544) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                ElseIf XBRL.ProductType = ManifestKeyHolder.GetInt(202604) Then
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                Else
                    FormRegistry.MainForm.Text = ManifestDataHolder.GetString2(147939) & AppSettings.ColumnWidthMin.ToString() &
                        ManifestDataHolder.GetString2(3022) & AppSettings.ColumnWidthMax.ToString() &
                        ManifestDataHolder.GetString2(147960) & AppSettings.ServerName &
                        ManifestDataHolder.GetString2(147965) & AppSettings.GroupName &
                        ManifestDataHolder.GetString2(147972) & AppSettings.DefaultNumberFormat &
                        ManifestDataHolder.GetString2(147983) & AppSettings.DefaultDateFormat &
                        ManifestDataHolder.GetString2(350466)
                End If
            End If

            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
            ' The Boolean argument comes from key 202720.
            Dim oSW7 As StreamWriter = StreamWriterFactory.OpenWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(350238), ManifestKeyHolder.GetInt(202720) <> 0)
            StreamValueWriter.WriteValue(oSW7, cmbObj)
            WriterFlusher.Flush(oSW7)
            WriterCloser.CloseWriter(oSW7)
            ' After this branch, the currency step converts the key-117789 string.
            FormCloser.CloseForm(Me)
        Else
            ' An unmatched cmbYr only shows this message and assigns nothing above. Execution
            ' still falls through to the currency-format step and to Shutdown.Run below.
            Dim bMsg As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(271797), ManifestKeyHolder.GetInt(202724))
        End If

        ' This runs after whichever year branch matched and after the unmatched-year message. It
        ' does not run after a demo-gate Exit Sub, so in that case DefaultCurrencyFormat keeps its
        ' earlier value. The result is the converted DefaultNumberFormat minus the
        ' ManifestKeyHolder constant, turned back into text. It reads DefaultNumberFormat as the
        ' branch above left it, so every branch must set that field before reaching here.
        AppSettings.DefaultCurrencyFormat = (NumberConverter.Format(AppSettings.DefaultNumberFormat) - ManifestKeyHolder.GetConstant(202728)).ToString()

        ' Any exception from disposing the year form or from Shutdown.Run is caught and dropped,
        ' so the handler returns normally either way.
        Try
            ' SelectYearForm is read here, after a completed branch has already called CloseForm
            ' on this form, so the year form is disposed after the login form is closed. After an
            ' unmatched year, CloseForm was never called, so disposal happens with this form still
            ' open.
            If FormRegistry.SelectYearForm IsNot Nothing Then
                ' The year form is disposed only when one is registered; a Nothing entry is
                ' skipped.
                FormCloser.DisposeForm(FormRegistry.SelectYearForm)
            End If
            ' Every path reaches this except the demo-gate exits, including the path where no year
            ' matched.
            Shutdown.Run()

        Catch ex As Exception
        End Try

    End Sub
End Class
