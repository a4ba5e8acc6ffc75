Imports System.Xml
Imports System.IO
Imports Ionic.Zip
Imports App

Partial Public Class Frm_Splash
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that event handlers with Handles clauses can bind to the Word
    ''' application instance assigned to this field.
    ''' </summary>
    Private WithEvents WordApplication As Word.Application

    ''' <summary>
    ''' Loads an XML file from the application folder and reads two integers from it, each through a
    ''' stored node query and node index. It then joins those integers with the upper-cased host
    ''' address and the normalized, upper-cased application path, putting a stored separator string
    ''' between the values. Any failure, from loading the file through joining, gives an empty
    ''' string rather than an exception, so callers must treat "" as "no data".
    ''' </summary>
    Private Function BuildConfigString() As String
        Dim str_ReturnMessage As String
        Try
            str_ReturnMessage = ""
            Dim str_FilePath As String = FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(277850))
            Dim xmlUpdatedDoc As XmlDocument = XmlDocumentFactory.CreateXmlDocument()
            Dim int_TotalCount As Integer
            Dim int_emailCount As Integer

            ' The inner Try returns early when the file cannot be loaded, so no node lookups run
            ' against an empty document.
            Try
                XmlLoader.Load(xmlUpdatedDoc, str_FilePath)
            Catch ex As Exception
                str_ReturnMessage = ""
                Return str_ReturnMessage
            End Try

            ' Each number comes from a chain: select a node list, pick one node by a stored index,
            ' read its text, then convert it to an integer. A missing node or non-numeric text
            ' throws, and the outer catch turns the whole result into "".
            int_TotalCount = IntValueCaster.ToInteger(XmlNodeTextReader.GetValue(NodeAccessor2.GetNodeText(XmlQuery.SelectNodes(xmlUpdatedDoc, ManifestDataHolder.GetString2(283862)), ManifestKeyHolder.GetInt(172256))))
            int_emailCount = IntValueCaster.ToInteger(XmlNodeTextReader.GetValue(NodeAccessor2.GetNodeText(XmlQuery.SelectNodes(xmlUpdatedDoc, ManifestDataHolder.GetString2(283889)), ManifestKeyHolder.GetInt(172260))))
            ' The array size and every slot index below are stored integers. If any index reaches
            ' the size, the index exception is caught by the outer handler and the result becomes
            ' "".
            Dim ArrReturnValues(ManifestKeyHolder.GetInt(172264) - 1) As String
            ArrReturnValues(ManifestKeyHolder.GetInt(172268)) = IndexFormatter.ToText(int_TotalCount)
            ArrReturnValues(ManifestKeyHolder.GetInt(172272)) = ManifestDataHolder.GetString2(4308)
            ArrReturnValues(ManifestKeyHolder.GetInt(172276)) = IndexFormatter.ToText(int_emailCount)
            ArrReturnValues(ManifestKeyHolder.GetInt(172280)) = ManifestDataHolder.GetString2(4308)
            ' The host address is upper-cased before it is joined, so the joined text does not
            ' depend on the letter case the provider returns.
            ArrReturnValues(ManifestKeyHolder.GetInt(172284)) = StringConverter2.AsString(UpperCaseConverter.ReadValue(MachineInfoProvider.GetHostAddress()))
            ArrReturnValues(ManifestKeyHolder.GetInt(172288)) = ManifestDataHolder.GetString2(4308)
            ArrReturnValues(ManifestKeyHolder.GetInt(172292)) = UpperCaseConverter.ReadValue(TextConverter.Normalize(AppPaths2.GetApplicationPath()))
            str_ReturnMessage = ArrayJoiner.JoinValues(ArrReturnValues)
        Catch ex As Exception
            str_ReturnMessage = ""
        End Try
        Return str_ReturnMessage
    End Function

    ''' <summary>
    ''' Decides whether an update applies by comparing major and minor numbers in two XML files in
    ''' the application folder: the current config and a downloaded one. Both files are read with
    ''' the same node queries that BuildConfigString uses. Every exit returns a stored integer
    ''' compared with zero. Separate stored values cover an unreadable downloaded file, an
    ''' unreadable current file, a newer update, an update that is not newer, and any other
    ''' exception.
    ''' </summary>
    Private Function IsUpdateRequired() As Boolean
        Dim blnUpdate As Boolean
        Try
            Dim CurrFilePath As String = FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(277850))
            Dim UpdFilePath As String = FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(284876))

            Dim xmlUpdatedDoc As XmlDocument = XmlDocumentFactory.CreateXmlDocument()
            Dim xmlCurrentDoc As XmlDocument = XmlDocumentFactory.CreateXmlDocument()
            Dim intUpdMajVerVal As Integer
            Dim intUpdMinVerVal As Integer
            Dim intCurrMajVerVal As Integer
            Dim intCurrMinVerVal As Integer

            'Open downloaded and main config file
            Try
                ' The downloaded file is loaded first. If it cannot be read, the method returns
                ' before the current file is opened.
                XmlLoader.Load(xmlUpdatedDoc, UpdFilePath)
            Catch ex As Exception
                blnUpdate = ManifestKeyHolder.GetInt(172648) <> 0
                Return blnUpdate
            End Try
            Try
                XmlLoader.Load(xmlCurrentDoc, CurrFilePath)
            Catch ex As Exception
                blnUpdate = ManifestKeyHolder.GetInt(172652) <> 0
                Return blnUpdate
            End Try

            'Get Major and Minor Version Value
            intUpdMajVerVal = IntValueCaster.ToInteger(XmlNodeTextReader.GetValue(NodeAccessor2.GetNodeText(XmlQuery.SelectNodes(xmlUpdatedDoc, ManifestDataHolder.GetString2(283862)), ManifestKeyHolder.GetInt(172656))))
            ' Node text that is not numeric throws here and is handled by the outer catch, which
            ' returns the stored value for the exception case.
            intUpdMinVerVal = IntValueCaster.ToInteger(XmlNodeTextReader.GetValue(NodeAccessor2.GetNodeText(XmlQuery.SelectNodes(xmlUpdatedDoc, ManifestDataHolder.GetString2(283889)), ManifestKeyHolder.GetInt(172660))))

            Dim currMajorNodes As XmlNodeList = XmlQuery.SelectNodes(xmlCurrentDoc, ManifestDataHolder.GetString2(283862))
            intCurrMajVerVal = AppSettings.ColumnWidthMin
            Dim currMinorNodes As XmlNodeList = XmlQuery.SelectNodes(xmlCurrentDoc, ManifestDataHolder.GetString2(283889))
            intCurrMinVerVal = AppSettings.ColumnWidthMax

            ' The major number is compared first, and the minor number only breaks a tie. With
            ' current 3.5 and update 3.7, the majors tie and 5 < 7, so the first branch is taken.
            ' With current 4.0 and update 3.9, neither part holds and execution falls through. Or
            ' and And do not short-circuit, but both operands are plain integer comparisons, so
            ' evaluating both changes nothing.
            If (intCurrMajVerVal < intUpdMajVerVal) Or ((intCurrMajVerVal = intUpdMajVerVal) And (intCurrMinVerVal < intUpdMinVerVal)) Then
                blnUpdate = ManifestKeyHolder.GetInt(172664) <> 0
                Return blnUpdate
            End If
            blnUpdate = ManifestKeyHolder.GetInt(172668) <> 0
        Catch ex As Exception
            blnUpdate = ManifestKeyHolder.GetInt(172672) <> 0
        End Try
        Return blnUpdate
    End Function

    ''' <summary>
    ''' Sets the shared XBRL.Type and an activation result. If the license XML file exists, its
    ''' license-type text is compared with two stored strings, and each match sets its own type and
    ''' result. If the file does not exist, a frm_SoftwareType dialog is shown modally and the
    ''' result is taken from AppSettings.IsCompact. On every path, a summary of the result and the
    ''' type is logged through SessionState.ShowError before the method returns.
    ''' </summary>
    Private Function DetermineActivation() As Boolean
        SessionState.ShowError(ManifestDataHolder.GetString2(283916))
        ' Assigning to the function name sets the default return value. It is returned when the
        ' file's type matches neither string and when an exception is caught.
        DetermineActivation = ManifestKeyHolder.GetInt(172296) <> 0
        Dim str_RetLicenceType As String = ""

        ' XBRL.Type is reset on every call, so a type set by an earlier call does not survive
        ' unmatched input.
        XBRL.Type = CType(ManifestKeyHolder.GetInt(172300), XBRL.XBRLType)

        Try
            If FileChecker.Exists(FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(279014))) Then
                Dim xmlLicenseDetails As XmlDocument = XmlDocumentFactory.CreateXmlDocument()
                XmlLoader.Load(xmlLicenseDetails, FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(279014)))
                ' If the license node is missing, the exception jumps to the catch, leaving the
                ' default type and result in place.
                str_RetLicenceType = StringConverter2.AsString(XmlNodeTextReader.GetValue(NodeAccessor2.GetNodeText(XmlQuery.SelectNodes(xmlLicenseDetails, ManifestDataHolder.GetString2(283981)), ManifestKeyHolder.GetInt(172304))))
                ' A zero from CompareString counts as a match. The third argument is a stored
                ' integer converted to a Boolean and passed to the comparer.
                If App.StringComparer.CompareString(str_RetLicenceType, ManifestDataHolder.GetString2(283996), ManifestKeyHolder.GetInt(172308) <> 0) = 0 Then
                    XBRL.Type = CType(ManifestKeyHolder.GetInt(172312), XBRL.XBRLType)
                    DetermineActivation = ManifestKeyHolder.GetInt(172316) <> 0
                ElseIf App.StringComparer.CompareString(str_RetLicenceType, ManifestDataHolder.GetString2(284023), ManifestKeyHolder.GetInt(172320) <> 0) = 0 Then
                    XBRL.Type = CType(ManifestKeyHolder.GetInt(172324), XBRL.XBRLType)
                    DetermineActivation = ManifestKeyHolder.GetInt(172328) <> 0
                End If
            Else
                Dim frmSType As New frm_SoftwareType
                FormStartPositionSetter.SetStartPosition(frmSType, CType(ManifestKeyHolder.GetInt(172332), FormStartPosition))
                LabelTextSetter.SetText(frmSType.WebCaptionForm1.CaptionLabel, ManifestDataHolder.GetString2(284050))
                ' dlgResult is never inspected. The result is chosen by the value of
                ' AppSettings.IsCompact after the dialog closes.
                Dim dlgResult As DialogResult = DialogRunner.ShowDialog(frmSType)
                If Not AppSettings.IsCompact Then
                    DetermineActivation = ManifestKeyHolder.GetInt(172336) <> 0
                Else
                    DetermineActivation = ManifestKeyHolder.GetInt(172340) <> 0
                End If
            End If

        Catch ex As Exception
            ' Exceptions are only logged; the default type and result set at the top remain in
            ' force.
            SessionState.ShowError(ManifestDataHolder.GetString2(284083))
        End Try
        ' Stored label strings alternate with the activation result as text and the current
        ' XBRL.Type name. The size and the slot indices are stored integers.
        Dim arrDebugLicense(ManifestKeyHolder.GetInt(172344) - 1) As String
        arrDebugLicense(ManifestKeyHolder.GetInt(172348)) = ManifestDataHolder.GetString2(284138)
        arrDebugLicense(ManifestKeyHolder.GetInt(172352)) = BoolTextConverter.ToText(DetermineActivation)
        arrDebugLicense(ManifestKeyHolder.GetInt(172356)) = ManifestDataHolder.GetString2(284215)
        arrDebugLicense(ManifestKeyHolder.GetInt(172360)) = XBRL.Type.ToString()
        arrDebugLicense(ManifestKeyHolder.GetInt(172364)) = ManifestDataHolder.GetString2(4552)
        SessionState.ShowError(ArrayJoiner.JoinValues(arrDebugLicense))
        Return DetermineActivation
    End Function

    ''' <summary>
    ''' Maps a year-type code to one of two XBRL activation flags. The first stored return value is
    ''' used only when the code matches and its flag is set. An unmatched code, or a matched code
    ''' whose flag is clear, falls through to the final return.
    ''' </summary>
    Private Function IsVersionActivated(ByVal int_YearType As Integer) As Boolean
        If int_YearType = ManifestKeyHolder.GetInt(172368) Then
            If XBRL.Is2011Activated Then
                Return ManifestKeyHolder.GetInt(172372) <> 0
            End If
        ElseIf int_YearType = ManifestKeyHolder.GetInt(172376) Then
            If XBRL.Is2012Activated Then
                Return ManifestKeyHolder.GetInt(172380) <> 0
            End If
        End If
        Return ManifestKeyHolder.GetInt(172384) <> 0
    End Function

    ''' <summary>
    ''' Runs only when a per-user file exists at a path built from the application folder, stored
    ''' pieces and AppSettings.UserName. It copies a template file to a second per-user path and
    ''' opens connections to both files. It then runs two statements on the copy and two statements
    ''' on the original connection that name the copy's path, reopening the original connection
    ''' between those two. A failed statement shows AppSettings.LastMessage and the sequence
    ''' continues; an exception stops the remaining steps and shows its message in a message box.
    ''' </summary>
    Private Sub RunRemoteSetup()
        Dim Remot As New RemoteClass.RemoteServer

        If FileChecker.Exists(FilterBuilder2.Build(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(101818), AppSettings.UserName, ManifestDataHolder.GetString2(45517))) Then
            Try
                ' The copy must finish before altRemot connects, because altRemot's connection
                ' string names the destination path. The overwrite flag is a stored integer.
                FileCopier.CopyFile(FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(148688)), FilterBuilder2.Build(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(171400), AppSettings.UserName, ManifestDataHolder.GetString2(45517)), ManifestKeyHolder.GetInt(172388) <> 0)

                ' The slot values repeat the pieces used in the existence check above, so Remot
                ' connects to the file that was just found.
                Dim arrConn(ManifestKeyHolder.GetInt(172392) - 1) As String
                arrConn(ManifestKeyHolder.GetInt(172396)) = ManifestDataHolder.GetString2(57823)
                arrConn(ManifestKeyHolder.GetInt(172400)) = AppPaths2.GetApplicationPath()
                arrConn(ManifestKeyHolder.GetInt(172404)) = ManifestDataHolder.GetString2(101818)
                arrConn(ManifestKeyHolder.GetInt(172408)) = AppSettings.UserName
                arrConn(ManifestKeyHolder.GetInt(172412)) = ManifestDataHolder.GetString2(45517)
                Remot.InitialiseConn(AppSettings.ReportSubtitle, ArrayJoiner.JoinValues(arrConn), AppPaths2.GetApplicationPath(), ManifestKeyHolder.GetInt(172416))

                Dim str_SelectQuery As String
                Dim altRemot As New RemoteClass.RemoteServer
                Dim arrAltConn(ManifestKeyHolder.GetInt(172420) - 1) As String
                arrAltConn(ManifestKeyHolder.GetInt(172424)) = ManifestDataHolder.GetString2(57823)
                arrAltConn(ManifestKeyHolder.GetInt(172428)) = AppPaths2.GetApplicationPath()
                ' This is the same layout as arrConn, but with the copy's file-name piece, so
                ' altRemot targets the freshly copied file.
                arrAltConn(ManifestKeyHolder.GetInt(172432)) = ManifestDataHolder.GetString2(171400)
                arrAltConn(ManifestKeyHolder.GetInt(172436)) = AppSettings.UserName
                arrAltConn(ManifestKeyHolder.GetInt(172440)) = ManifestDataHolder.GetString2(45517)
                altRemot.InitialiseConn(AppSettings.ReportSubtitle, ArrayJoiner.JoinValues(arrAltConn), AppPaths2.GetApplicationPath(), ManifestKeyHolder.GetInt(172444))

                str_SelectQuery = ManifestDataHolder.GetString2(284240)
                ' The statement's return value is compared with a stored integer and ANDed with a
                ' comparison of LastMessage against "". The message box appears only when that
                ' combined value is false. LastMessage is passed into the call and read afterward
                ' for both the check and the displayed text.
                If Not BoolConverter2.ToBool(BoolConverter.AndValues(OperatorEqualityComparer.CompareEqual(altRemot.ExecuteNonQueryNew(AppSettings.ReportSubtitle, str_SelectQuery, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(172448), ManifestKeyHolder.GetInt(172452) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(172456) <> 0) = ManifestKeyHolder.GetInt(172460))) Then
                    Dim dlgResult As DialogResult = MessageDisplayer.Show(AppSettings.LastMessage)
                End If
                str_SelectQuery = ManifestDataHolder.GetString2(284283)
                If Not BoolConverter2.ToBool(BoolConverter.AndValues(OperatorEqualityComparer.CompareEqual(altRemot.ExecuteNonQueryNew(AppSettings.ReportSubtitle, str_SelectQuery, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(172464), ManifestKeyHolder.GetInt(172468) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(172472) <> 0) = ManifestKeyHolder.GetInt(172476))) Then
                    Dim dlgResult As DialogResult = MessageDisplayer.Show(AppSettings.LastMessage)
                End If

                ' The statement text embeds the copy's full path between stored fragments, so a
                ' statement run on the original connection can refer to the copied file.
                Dim arrQuery(ManifestKeyHolder.GetInt(172480) - 1) As String
                arrQuery(ManifestKeyHolder.GetInt(172484)) = ManifestDataHolder.GetString2(171315)
                arrQuery(ManifestKeyHolder.GetInt(172488)) = AppPaths2.GetApplicationPath()
                arrQuery(ManifestKeyHolder.GetInt(172492)) = ManifestDataHolder.GetString2(171400)
                arrQuery(ManifestKeyHolder.GetInt(172496)) = AppSettings.UserName
                arrQuery(ManifestKeyHolder.GetInt(172500)) = ManifestDataHolder.GetString2(284328)
                Dim locQuery As String = ArrayJoiner.JoinValues(arrQuery)
                If Not BoolConverter2.ToBool(BoolConverter.AndValues(OperatorEqualityComparer.CompareEqual(Remot.ExecuteNonQueryNew(AppSettings.ReportSubtitle, locQuery, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(172504), ManifestKeyHolder.GetInt(172508) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(172512) <> 0) = ManifestKeyHolder.GetInt(172516))) Then
                    Dim dlgResult As DialogResult = MessageDisplayer.Show(AppSettings.LastMessage)
                End If

                ' Remot is initialized again with the same pieces as arrConn, so the second
                ' cross-file statement runs on a fresh connection to the original file.
                Dim arrReConn(ManifestKeyHolder.GetInt(172520) - 1) As String
                arrReConn(ManifestKeyHolder.GetInt(172524)) = ManifestDataHolder.GetString2(57823)
                arrReConn(ManifestKeyHolder.GetInt(172528)) = AppPaths2.GetApplicationPath()
                arrReConn(ManifestKeyHolder.GetInt(172532)) = ManifestDataHolder.GetString2(101818)
                arrReConn(ManifestKeyHolder.GetInt(172536)) = AppSettings.UserName
                arrReConn(ManifestKeyHolder.GetInt(172540)) = ManifestDataHolder.GetString2(45517)
                Remot.InitialiseConn(AppSettings.ReportSubtitle, ArrayJoiner.JoinValues(arrReConn), AppPaths2.GetApplicationPath(), ManifestKeyHolder.GetInt(172544))

                Dim arrAltQuery(ManifestKeyHolder.GetInt(172548) - 1) As String
                arrAltQuery(ManifestKeyHolder.GetInt(172552)) = ManifestDataHolder.GetString2(171315)
                arrAltQuery(ManifestKeyHolder.GetInt(172556)) = AppPaths2.GetApplicationPath()
                arrAltQuery(ManifestKeyHolder.GetInt(172560)) = ManifestDataHolder.GetString2(171400)
                arrAltQuery(ManifestKeyHolder.GetInt(172564)) = AppSettings.UserName
                arrAltQuery(ManifestKeyHolder.GetInt(172568)) = ManifestDataHolder.GetString2(284393)
                locQuery = ArrayJoiner.JoinValues(arrAltQuery)
                If Not BoolConverter2.ToBool(BoolConverter.AndValues(OperatorEqualityComparer.CompareEqual(Remot.ExecuteNonQueryNew(AppSettings.ReportSubtitle, locQuery, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(172572), ManifestKeyHolder.GetInt(172576) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(172580) <> 0) = ManifestKeyHolder.GetInt(172584))) Then
                    Dim dlgResult As DialogResult = MessageDisplayer.Show(AppSettings.LastMessage)
                End If

            Catch ex As Exception
                Dim msgResult As MsgBoxResult = MessageBoxHelper.Show(ExceptionFormatter.FormatMessage(ex), CType(ManifestKeyHolder.GetInt(172588), MsgBoxStyle), Nothing)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each outer pass advances the progress bar, enables tmr_Registration, and then pumps events
    ''' until _registrationChecked is true. It then queries the remote server for the activated year
    ''' and raises XBRL.MaxYearAllowed_New, hides the splash, creates the main and login forms and
    ''' shows login modally. When AppSettings.ShowGridLines is set, the main form is shown next. If
    ''' AppSettings.IsEnabled is set after the main form closes, the whole sequence runs again from
    ''' the top; otherwise the loop ends.
    ''' </summary>
    Private Sub RunStartupSequence()
        Dim genValidity As Double
        Dim genChk As Integer
        Do

            Try
                'Set Progress Bar Value
                _progressValue = _progressValue + _progressStep
                ' ProgressBar.Value throws when set outside Minimum..Maximum. The empty catch
                ' below swallows that throw for this first step only.
                ProgressBar1.Value = _progressValue

                SessionState.ShowError(ManifestDataHolder.GetString2(284462))

                TimerEnabler.SetEnabled(tmr_Registration, ManifestKeyHolder.GetInt(172592) <> 0)

                SessionState.ShowError(ManifestDataHolder.GetString2(284525))
            Catch ex As Exception
            End Try

            Do
                ' The loop exits only when _registrationChecked becomes true during event
                ' processing. Nothing else runs in this loop, so this line blocks until some event
                ' handler sets the flag.
                PendingEventsProcessor.ProcessEvents()
            Loop While Not _registrationChecked

            _progressValue = _progressValue + _progressStep
            ' This update is outside any Try, so a value beyond the bar's Maximum would throw out
            ' of the method.
            ProgressBar1.Value = _progressValue

            Try
                Dim RemServCmp01 As New RemoteClass.RemoteServer
                ' genValidity is seeded with a stored constant before the call and compared
                ' afterward. If the call leaves it unchanged, the seed is what gets compared
                ' below.
                genValidity = ManifestKeyHolder.GetConstant(172596)
                RemServCmp01.GetActivatedYear(XBRL.CDKeyFull, XBRL.RegistrationID, genValidity, genChk)

                ' The maximum is only ever raised. With a current maximum of 2012, a returned 2013
                ' replaces it, while 2011 leaves it unchanged. A value outside the Short range
                ' overflows in CShort, and that exception is caught and logged below.
                If genValidity > XBRL.MaxYearAllowed_New Then
                    XBRL.MaxYearAllowed_New = CShort(IntegerConverter.ToInteger(genValidity))
                End If

            Catch ex As Exception
                ' A failed remote query is only logged; startup continues with the maximum year it
                ' already had.
                SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(284592), ExceptionFormatter.FormatMessage(ex)))
            End Try
            _progressValue = _progressValue + _progressStep
            ProgressBar1.Value = _progressValue

            Dim maxYear As Short = XBRL.MaxYearAllowed_New
            SessionState.ShowError(FilterBuilder2.Build(ManifestDataHolder.GetString2(284645), DoubleBoxer.ToText(AppSettings.Rate), ManifestDataHolder.GetString2(80676), NumberFormatter.Format(maxYear)))
            Try
                _progressValue = _progressValue + _progressStep
                ProgressBar1.Value = _progressValue
                ' _registrationChecked is reassigned from a stored value. On a repeated outer
                ' pass, the event wait above ends at once unless this value leaves the flag false.
                _registrationChecked = ManifestKeyHolder.GetInt(172604) <> 0
                _progressValue = _progressValue + _progressStep
                ProgressBar1.Value = _progressValue
                FormHider.HideForm(Me)
                SessionState.ShowError(ManifestDataHolder.GetString2(284688))

                TimerEnabler.SetEnabled(tmr_Registration, ManifestKeyHolder.GetInt(172608) <> 0)

                ' Each pass creates new main and login forms and stores them in FormRegistry,
                ' where other code can reach them.
                FormRegistry.MainForm = New frm_Main
                FormRegistry.LoginForm = New login

                Dim dlgResult As DialogResult = DialogRunner.ShowDialog(FormRegistry.LoginForm)
                SessionState.ShowError(ManifestDataHolder.GetString2(284727))

                If AppSettings.ShowGridLines Then
                    If ControlStateChecker.IsVisible(Me) Then
                        VisibilitySetter.SetVisible(Me, ManifestKeyHolder.GetInt(172612) <> 0)
                    End If

                    ' The login form is disposed here, but FormRegistry.LoginForm keeps referring
                    ' to the disposed instance.
                    CommandDisposer.DisposeItem(FormRegistry.LoginForm)

                    WindowStateSetter.SetWindowState(FormRegistry.MainForm, CType(ManifestKeyHolder.GetInt(172616), FormWindowState))

                    Dim mainResult As DialogResult = DialogRunner.ShowDialog(FormRegistry.MainForm)

                    ' IsEnabled is reassigned from a stored value before Continue Do restarts the
                    ' outer loop. Whether a further restart happens depends on that value and on
                    ' anything the main form sets.
                    If AppSettings.IsEnabled Then
                        AppSettings.IsEnabled = ManifestKeyHolder.GetInt(172620) <> 0
                        Continue Do
                    End If
                End If

            Catch ex As Exception
                SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(284754), ExceptionFormatter.FormatMessage(ex)))
            End Try
            ' Every path that does not take Continue Do leaves the loop here, including the path
            ' after a caught exception.
            Exit Do
        Loop

    End Sub

    ''' <summary>
    ''' Refreshes the splash and pumps events, loads assembly info and checks directories, then
    ''' validates activation through ClsMain. A failed settings check opens registration. In demo
    ''' mode, AppSettings.IsOffline is set and execution jumps to the waiting step. If the user is
    ''' still not registered, a message is shown and the process ends. Any exception also shows a
    ''' message and ends the process. Every path that reaches the bottom hides the splash, shows
    ''' login modally, optionally shows the main form, and then ends the process with End.
    ''' </summary>
    Private Sub CheckLicense()
        GridRefresher.RefreshForm(Me)
        PendingEventsProcessor.ProcessEvents()
        ThreadSleepHelper.SetProgress(ManifestKeyHolder.GetInt(172624))
        PendingEventsProcessor.ProcessEvents()
        LoadAssemblyInfo()
        CheckDirectoryExists()
        Try

            Dim clsMain As Microsoft.Web.WebUtil.ClsMain
            clsMain = New Microsoft.Web.WebUtil.ClsMain
            Dim retActivatedDisk As Long
            retActivatedDisk = LongConverter.ToLong(clsMain.GetDiskNumber())

            If Not clsMain.CheckSettings(clsMain.GetActKey()) Then
                clsMain.ShowRegister()

                If clsMain.ChkIfDemo() Then
                    AppSettings.IsOffline = ManifestKeyHolder.GetInt(172628) <> 0
                    ' The jump skips copying the activation values and creating a login form, so
                    ' the dialog below uses whatever FormRegistry.LoginForm already holds.
                    GoTo WaitForSplash
                End If
                If Not clsMain.GetIsRegister() Then
                    ' The End statement after this message stops the process at once, so nothing
                    ' after this block runs for an unregistered user.
                    Dim dlgResult As DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(284783), ManifestDataHolder.GetString2(5520), CType(ManifestKeyHolder.GetInt(172632), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(172636), MessageBoxIcon))
                    End
                End If
            End If

            ' These ClsMain values are copied into AppSettings so that later code can read them
            ' without another ClsMain instance.
            AppSettings.IsPrintPreview = clsMain.IsActivate2011
            AppSettings.ReportTitle = clsMain.Get_CDKey
        Catch ex As Exception
            Dim dlgResult As DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(284783), ManifestDataHolder.GetString2(5520), CType(ManifestKeyHolder.GetInt(172640), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(172644), MessageBoxIcon))
            End
        End Try
        FormRegistry.LoginForm = New login

WaitForSplash:
        ' The body runs at least once and repeats until the visibility check reports the splash as
        ' hidden.
        Do
            FormHider.HideForm(Me)
        Loop While ControlStateChecker.IsVisible(Me)

        Dim loginResult As DialogResult = DialogRunner.ShowDialog(FormRegistry.LoginForm)

        ' AppSettings.ShowGridLines decides whether the main form follows login; either way, the
        ' End below closes the process.
        If AppSettings.ShowGridLines Then
            FormRegistry.MainForm = New frm_Main
            Dim mainResult As DialogResult = DialogRunner.ShowDialog(FormRegistry.MainForm)
        End If

        End

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. When InvokeRequired is true, BeginInvoke queues RunStartupChecks
    ''' on the UI thread and returns immediately, so DoWork finishes before RunStartupChecks runs.
    ''' Otherwise RunStartupChecks runs synchronously through Invoke.
    ''' </summary>
    Private Sub OnBackgroundDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bkw_Start.DoWork

        If InvokeChecker.IsInvokeRequired(Me) Then
            Dim asyncResult As IAsyncResult = AsyncInvoker.BeginInvokeDelegate(Me, New DoProcess(AddressOf RunStartupChecks))
        Else
            Dim invokeResult As Object = SyncInvoker.InvokeDelegate(Me, New DoProcess(AddressOf RunStartupChecks))
        End If

    End Sub

    ''' <summary>
    ''' Starts CheckLicenseAndLaunch on a dedicated thread whose priority comes from a stored
    ''' integer. _splashThread keeps the reference to that thread after it starts.
    ''' </summary>
    Private Sub StartWorkerThread()
        _splashThread = ThreadFactory.CreateThread(New System.Threading.ThreadStart(AddressOf CheckLicenseAndLaunch))
        ThreadPrioritySetter.SetPriority(_splashThread, CType(ManifestKeyHolder.GetInt(172676), System.Threading.ThreadPriority))
        ThreadStarter.StartThread(_splashThread)
    End Sub

    ''' <summary>
    ''' Branches on SessionState.IsServerActive. When the server is not active, the existence of a
    ''' marker file in the application folder triggers the exit timer and a modal frmDuplicacy. When
    ''' it is active, the marker is deleted, null CD key and registration ID values are replaced
    ''' with "", the security protocol and an optional proxy are configured, and
    ''' CheckLastRegistration is called. A false result writes the marker and shows the same exit
    ''' path. Exceptions are logged with the message and the cleaned stack trace.
    ''' </summary>
    Private Sub CheckLicenseAndLaunch()
        Try
            If Not SessionState.IsServerActive() Then
                SessionState.ShowError(ManifestDataHolder.GetString2(284927))

                If FileChecker.Exists(FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(284992))) Then
                    ' OnIdleCheck handles tmr_Exit.Tick with End, so the first tick ends the
                    ' process even while the modal dialog below is still open.
                    TimerEnabler.SetEnabled(tmr_Exit, ManifestKeyHolder.GetInt(172680) <> 0)

                    glb_frm_duplicacy = New frmDuplicacy

                    Dim dlgResult As DialogResult = DialogRunner.ShowDialog(glb_frm_duplicacy)
                End If
            Else
                SessionState.ShowError(ManifestDataHolder.GetString2(285027))
                ' AuthHeader credentials come from stored strings. Assigning the header to
                ' AuthHeaderValue below attaches it to the service's calls.
                Dim AuthTest As New BSXBRL.com.lansavia.www.AuthHeader
                AuthTest.UserName = ManifestDataHolder.GetString2(274138)
                AuthTest.Password = ManifestDataHolder.GetString2(274157)

                ' Removing the marker once the server is reachable clears an earlier negative
                ' result. A failed delete is ignored.
                If FileChecker.Exists(FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(284992))) Then
                    Try
                        FileDeleter.DeleteFile(FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(284992)))
                    Catch ex As Exception
                    End Try
                End If

                ' Nothing is replaced with "", so later string use of these shared values does not
                ' meet Nothing.
                If XBRL.CDKey Is Nothing Then
                    XBRL.CDKey = ""
                End If
                If XBRL.RegistrationID Is Nothing Then
                    XBRL.RegistrationID = ""
                End If

                Dim location As String
                Dim version As Integer
                Dim proxyUser As String
                Dim proxyPwd As String

                Try
                    ' Both configuration calls ignore their own failures, so a platform that
                    ' rejects a setting does not stop the license check.
                    CrossThreadCheckSetter.Configure(ManifestKeyHolder.GetInt(172684) <> 0)
                Catch ex As Exception
                End Try
                Try
                    SecurityProtocolSetter.SetSecurityProtocol(CType(ManifestKeyHolder.GetInt(172688), System.Net.SecurityProtocolType))
                Catch ex As Exception
                End Try

                _licenseService = New BSXBRL.com.lansavia.www.Service1()
                location = ""
                ' These defaults stay in place when GetProxySettings leaves the variables
                ' unchanged. Empty user and password values lead to default credentials below.
                version = ManifestKeyHolder.GetInt(172692)
                proxyUser = ""
                proxyPwd = ""
                SessionState.GetProxySettings(AppPaths2.GetApplicationPath(), location, version, proxyUser, proxyPwd)
                ' A proxy is used only when both the location length and the port exceed stored
                ' thresholds. Because And does not short-circuit, both comparisons are always
                ' evaluated.
                If CountChecker.GetLength(location) > ManifestKeyHolder.GetInt(172696) And version > ManifestKeyHolder.GetInt(172700) Then

                    ' The proxy address joins a stored prefix, the location, a stored separator
                    ' and the port as text.
                    Dim proxyObject As System.Net.WebProxy = WebProxyFactory.CreateProxy(FilterBuilder2.Build(ManifestDataHolder.GetString2(158636), location, ManifestDataHolder.GetString2(80676), IndexFormatter.ToText(version)))
                    ' Explicit credentials are used only when the user and the password both
                    ' compare unequal to "". If either one is empty, the proxy gets the default
                    ' credentials instead.
                    If (App.StringComparer.CompareString(proxyUser, "", ManifestKeyHolder.GetInt(172704) <> 0) <> ManifestKeyHolder.GetInt(172708)) And (App.StringComparer.CompareString(proxyPwd, "", ManifestKeyHolder.GetInt(172712) <> 0) <> ManifestKeyHolder.GetInt(172716)) Then

                        Dim proxyCredentials As System.Net.NetworkCredential = CredentialFactory.CreateCredential(proxyUser, proxyPwd)
                        ProxyCredentialsSetter.SetCredentials(proxyObject, proxyCredentials)
                    Else
                        ProxyCredentialsSetter.SetCredentials(proxyObject, DefaultCredentialsProvider.GetDefaultCredentials())
                    End If

                    ServiceProxySetter.SetProxy(_licenseService, proxyObject)
                End If

                _licenseService.AuthHeaderValue = AuthTest

                SessionState.ShowError(FilterBuilder2.Build(ManifestDataHolder.GetString2(285090), XBRL.CDKeyFull, ManifestDataHolder.GetString2(6934), XBRL.RegistrationID))
                ' When the check is false, a marker file is created next to the startup folder. On
                ' a later start without the server, the marker check above then still leads to
                ' frmDuplicacy.
                If Not _licenseService.CheckLastRegistration(XBRL.CDKeyFull, XBRL.RegistrationID) Then

                    Try
                        Dim fsRegClientPath As FileStream = ArchiveStreamFactory.CreateFile(FilterBuilder.BuildFilter(DirectoryNameReader.GetDirectory(ApplicationPathReader.GetStartupPath()), ManifestDataHolder.GetString2(284992)))
                    Catch ex As Exception
                    End Try

                    TimerEnabler.SetEnabled(tmr_Exit, ManifestKeyHolder.GetInt(172720) <> 0)

                    glb_frm_duplicacy = New frmDuplicacy

                    Dim dlgResult As DialogResult = DialogRunner.ShowDialog(glb_frm_duplicacy)
                End If

            End If
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder2.Build(ManifestDataHolder.GetString2(285143), ExceptionFormatter.FormatMessage(ex), ManifestDataHolder.GetString2(58765), SessionState.Clean(ExceptionInfo.GetStackTrace(ex))))
        End Try

    End Sub

    ''' <summary>
    ''' Builds a key name that carries a stored prefix, deletes the key's existing subtree under
    ''' HKEY_CURRENT_USER, and recreates it with three default values: the key name itself, and two
    ''' paths under the application folder written to two subkeys. A failed delete is logged; failed
    ''' writes are ignored.
    ''' </summary>
    Private Sub WriteRegistryEntries()
        Dim str_RegkeyName As String = ManifestDataHolder.GetString2(285186)
        ' The prefix is added only when it does not already appear in the name, so an already
        ' prefixed name is not prefixed twice.
        If Not Checks.Contains(str_RegkeyName, ManifestDataHolder.GetString2(3022)) Then
            str_RegkeyName = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3022), str_RegkeyName)
        End If
        Dim str_RegkeyValue As String = SubstringExtractor.Extract(str_RegkeyName, ManifestKeyHolder.GetInt(172724), CountChecker.GetLength(str_RegkeyName) - ManifestKeyHolder.GetInt(172728))

        Try
            ' Deleting first removes stale subkeys from an earlier registration. DeleteSubKeyTree
            ' throws when the key is absent, which lands in the catch and is logged.
            RegistryKeyDeleter.DeleteSubKeyTree(Microsoft.Win32.Registry.CurrentUser, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(272945), str_RegkeyName))
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(272984), ExceptionFormatter.FormatMessage(ex)))
        End Try

        Try
            ' CreateSubKey opens the key if it exists and creates it otherwise. The empty value
            ' name writes each key's default value.
            RegistryValueWriter.SetValue(RegistrySubKeyCreator.CreateSubKey(Microsoft.Win32.Registry.CurrentUser, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(272945), str_RegkeyName)), "", str_RegkeyName, CType(ManifestKeyHolder.GetInt(172732), Microsoft.Win32.RegistryValueKind))
            RegistryPlainValueWriter.SetValue(RegistrySubKeyCreator.CreateSubKey(Microsoft.Win32.Registry.CurrentUser, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(272945), str_RegkeyName, ManifestDataHolder.GetString2(285197))), "", FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(285222)))
            RegistryValueWriter.SetValue(RegistrySubKeyCreator.CreateSubKey(Microsoft.Win32.Registry.CurrentUser, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(272945), str_RegkeyName, ManifestDataHolder.GetString2(273049))), "", FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(285241)), CType(ManifestKeyHolder.GetInt(172736), Microsoft.Win32.RegistryValueKind))
        Catch ex As Exception
        End Try

    End Sub

    Private Sub OnPingCompleted(ByVal sender As Object, ByVal e As System.Net.NetworkInformation.PingCompletedEventArgs)
        Dim pingS As System.Net.NetworkInformation.IPStatus
        pingS = PingStatusReader.GetStatus(PingReplyReader.GetReply(e))
    End Sub

    ''' <summary>
    ''' Any tick of tmr_Exit ends the whole process immediately.
    ''' </summary>
    Private Sub OnIdleCheck(ByVal sender As Object, ByVal e As EventArgs) Handles tmr_Exit.Tick
        End
    End Sub

    ''' <summary>
    ''' Does nothing in demo mode. Version is a file path, not a version number. The method
    ''' recreates an empty working folder, copies the package to a fixed name and then to a second
    ''' fixed name, and extracts the second copy into the folder. It then processes registration
    ''' data, deletes the folder and loads a data set. Finally it reports according to _installState
    ''' and appends _registrationKey to a log file.
    ''' </summary>
    Private Sub ExtractAndApplyUpdate(ByVal Version As String)
        Try
            If Not XBRL.IsDemo Then
                Dim strDestLoc As String = Version
                SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(285276), Version))
                ' The folder is deleted and then recreated, so extraction always starts in an
                ' empty folder and files from an earlier run never mix in. The recursive flag is a
                ' stored integer.
                If PathExistenceChecker.DirectoryExists(FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(158596))) Then
                    DirectoryDeleter.DeleteDirectory(FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(158596)), ManifestKeyHolder.GetInt(172740) <> 0)
                    Dim dirInfo As DirectoryInfo = DirectoryLocator.CreateDirectory(FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(158596)))
                Else
                    Dim dirInfo As DirectoryInfo = DirectoryLocator.CreateDirectory(FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(158596)))
                End If
                ' Copy failures only show a message. Extraction still opens the second target file
                ' and throws to the outer catch if that file does not exist.
                Try
                    FileCopier.CopyFile(strDestLoc, FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(285305)), ManifestKeyHolder.GetInt(172744) <> 0)
                    FileCopier.CopyFile(FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(285305)), FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(285320)), ManifestKeyHolder.GetInt(172748) <> 0)
                Catch ex As Exception
                    Dim dlgResult As DialogResult = MessageDisplayer.Show(TextConverter.Normalize(ExceptionFormatter.FormatMessage(ex)))
                End Try

                Dim ZipFileNew As ZipFile = ZipFileOpener.ReadZip(FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(285320)))
                Try
                    ' The Finally releases the zip even when extraction throws. The exception then
                    ' reaches the outer catch, which skips registration processing and everything
                    ' after it.
                    ZipExtractor.ExtractAll(ZipFileNew, FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(158596)), CType(ManifestKeyHolder.GetInt(172752), ExtractExistingFileAction))
                Finally
                    ZipCloser.Release(ZipFileNew)
                End Try
                Try
                    ' ProcessRegistrationData runs before the folder is deleted, so anything it
                    ' reads from the extracted files is still present.
                    ProcessRegistrationData()
                    DirectoryDeleter.DeleteDirectory(FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(158596)), ManifestKeyHolder.GetInt(172756) <> 0)
                Catch ex As Exception
                    SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(285347), ExceptionFormatter.FormatMessage(ex)))
                    Dim dlgResult As DialogResult = MessageDisplayer.Show(TextConverter.Normalize(ExceptionFormatter.FormatMessage(ex)))
                End Try

                ' LoadDataSet runs even when registration processing failed, because that failure
                ' is caught and only reported.
                LoadDataSet()

                ' Two stored states share one message and a third state has its own message. A
                ' fourth state ends the process before the log line is written.
                If _installState = ManifestKeyHolder.GetInt(172760) Or _installState = ManifestKeyHolder.GetInt(172764) Then
                    Dim msgResult As MsgBoxResult = MessageBoxHelper.Show(FilterBuilder.BuildFilter(_registrationKey, ManifestDataHolder.GetString2(285384)), CType(ManifestKeyHolder.GetInt(172768), MsgBoxStyle), ManifestDataHolder.GetString2(280266))
                ElseIf _installState = ManifestKeyHolder.GetInt(172772) Then
                    Dim msgResult As MsgBoxResult = MessageBoxHelper.Show(FilterBuilder.BuildFilter(_registrationKey, ManifestDataHolder.GetString2(285431)), CType(ManifestKeyHolder.GetInt(172776), MsgBoxStyle), ManifestDataHolder.GetString2(280266))
                ElseIf _installState = ManifestKeyHolder.GetInt(172780) Then
                    End
                End If

                If _installState <> ManifestKeyHolder.GetInt(172784) Then
                    ' The append flag is a stored integer. The writer is flushed and closed, then
                    ' disposed, so the key line reaches the file before the method continues.
                    Dim objFile As StreamWriter = StreamWriterFactory.AppendText(FilterBuilder.BuildFilter(AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(280344)), ManifestKeyHolder.GetInt(172788) <> 0)
                    ReportWriter.WriteLine(objFile, _registrationKey)
                    WriterFlusher.CloseWriter(objFile)
                    WriterCloser.DisposeWriter(objFile)
                End If
            End If
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(285544), ExceptionFormatter.FormatMessage(ex)))
            Dim dlgResult As DialogResult = MessageDisplayer.Show(TextConverter.Normalize(ExceptionFormatter.FormatMessage(ex)))
        End Try

    End Sub

    ''' <summary>
    ''' Connects to a database file in the application folder, builds a command with stored text,
    ''' timeout and type, and fills a newly created _dataSet from the serialized command under a
    ''' stored table name. InitialiseConn is outside the Try, so its exceptions reach the caller.
    ''' Failures inside the Try are ignored, and if the data set was already created, _dataSet holds
    ''' it empty or partly filled.
    ''' </summary>
    Private Sub LoadDataSet()
        Dim remotServ As New RemoteClass.RemoteServer
        remotServ.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(57823), AppPaths2.GetApplicationPath(), ManifestDataHolder.GetString2(108691)), AppPaths2.GetApplicationPath(), ManifestKeyHolder.GetInt(172792))
        Try
            _dbCommand = CommandFactory.CreateCommand()
            CommandTextSetter.SetText(_dbCommand, ManifestDataHolder.GetString2(285585))
            CommandTimeoutSetter.SetTimeout(_dbCommand, ManifestKeyHolder.GetInt(172796))
            CommandTypeSetter.SetType(_dbCommand, CType(ManifestKeyHolder.GetInt(172800), CommandType))
            _dataSet = DataSetFactory.CreateDataSet()
            remotServ.GetDataSet(AppSettings.ReportSubtitle, CommandTextReader.Serialize(_dbCommand), AppSettings.LastMessage, _dataSet, ManifestDataHolder.GetString2(115760))
        Catch ex As Exception
        End Try
    End Sub

End Class
