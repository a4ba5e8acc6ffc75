' Holds the start-up and menu logic of the main window. LoadMainData runs from the tmr_Start tick;
' it prepares settings, remote data, menus and timers, then calls UpdateMenuState and SetAppTitle
' near its end. Every remote read or update here is preceded by InitialiseConn with the report
' subtitle, a name joined from ReportFileName and UserName, and the base path. AppSettings is the
' shared state: DefaultDateFormat is compared both as text and as a number to pick branches, and
' Encoding, ColumnCount and GroupName set during loading shape the title and menus later. The
' other handlers open master forms, either modally through DialogRunner or as MDI children, and
' RunExportWizard finds and launches an external target through a recorded location file.
Imports System.IO
Imports System.Xml
Imports System.Text
Imports App

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"

#End Region

    ''' <summary>
    ''' Loops until a target is launched or the user cancels. A record file under the base path
    ''' remembers the chosen location. When that file is absent, the location is derived or asked
    ''' for and then written into it; when it is present, it is read back as XML. If the target is
    ''' not found at that location, the record is deleted and the loop starts over, which sends the
    ''' next pass back through the choosing branch.
    ''' </summary>
    Private Sub RunExportWizard(ByVal e As System.Object, ByVal f As System.EventArgs)

        While True
            ' Reset on each pass. If the record file exists but yields no usable node, this stays
            ' empty and the target check below is made against an empty prefix.
            Dim server As String = ""

            ' Branches on whether the record file exists. The write at the end of this branch
            ' creates it, so a later pass only comes back here after the delete near the end of
            ' the loop.
            If Not FileChecker.Exists(FilterBuilder.BuildFilter(AppPaths2.BasePath(), ManifestDataHolder.GetString2(345575))) Then
                ' Starting point for the location: the part of the base path selected by a start
                ' index from a key and the position the finder returns for a marker string.
                server = SubstringExtractor.Substring(AppPaths2.BasePath(), ManifestKeyHolder.GetInt(195824), CharIndexFinder.Find(AppPaths2.BasePath(), ManifestDataHolder.GetString2(3019)))
                Dim script As StringBuilder
                ' If the expected sub-path is missing under that starting point, the user picks a
                ' folder instead; otherwise the sub-path itself becomes the location.
                If Not PathExistenceChecker.Exists(FilterBuilder.BuildFilter(server, ManifestDataHolder.GetString2(345618))) Then
                    Dim ofd As FolderBrowserDialog = FolderDialogFactory.CreateFolderDialog()
                    DialogDescriptionSetter.SetDescription(ofd, ManifestDataHolder.GetString2(345639))
                    NewFolderButtonSetter.SetOption(ofd, ManifestKeyHolder.GetInt(195828) <> 0)
                    ' Any dialog result other than the expected one leaves the loop at once,
                    ' without writing the record or starting anything.
                    If CInt(DialogRunner2.Run(ofd)) <> ManifestKeyHolder.GetInt(195832) Then
                        Exit While
                    End If
                    server = FolderPathReader.GetSelectedPath(ofd)
                Else
                    server = FilterBuilder.BuildFilter(server, ManifestDataHolder.GetString2(345618))
                End If
                ' Only for one XBRL type: the chosen location is seeded once, guarded by the check
                ' for a marker file there.
                If CInt(XBRL.Type) = ManifestKeyHolder.GetInt(195836) Then

                    If Not FileChecker.Exists(FilterBuilder.BuildFilter(server, ManifestDataHolder.GetString2(345702))) Then
                        Try
                            ' The timestamped line is appended before the copy, so a copy that
                            ' throws still leaves that line in the log.
                            Dim logPath As String = FilterBuilder.BuildFilter(server, ManifestDataHolder.GetString2(345741))
                            Dim stamp As DateTime = CurrentTimeProvider.GetNow()
                            FileTextAppender.AppendText(logPath, DateTextFormatter.FormatDate(stamp, ManifestDataHolder.GetString2(345762)))
                            ' The copy's overwrite argument is a key compared with zero.
                            FileCopier.CopyFile(FilterBuilder.BuildFilter(AppPaths2.BasePath(), ManifestDataHolder.GetString2(345779)), FilterBuilder.BuildFilter(server, ManifestDataHolder.GetString2(345818)), ManifestKeyHolder.GetInt(195840) <> 0)
                        Catch ex As Exception
                            ' Restarts the loop from the top. The record file has not been written
                            ' yet, so the next pass derives or asks for the location again.
                            Continue While
                        End Try
                    End If

                End If

                ' Builds the record text: a fixed head, the location wrapped by SessionState.Quote
                ' between two fixed fragments, and a fixed tail. The read branch below looks for
                ' the location in a node of this text.
                script = ReportBuilderFactory.Create()
                TextBuilderAppender.Append(script, ManifestDataHolder.GetString2(345847))
                TextBuilderAppender.Append(script, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(345864), SessionState.Quote(server), ManifestDataHolder.GetString2(345881)))
                TextBuilderAppender.Append(script, ManifestDataHolder.GetString2(345904))
                ' Writes the record to the same path that is checked at the top of the loop.
                Dim WriteBinary As StreamWriter = TextFileCreator.CreateText(FilterBuilder.BuildFilter(AppPaths2.BasePath(), ManifestDataHolder.GetString2(345575)))
                TextWriterHelper.Write(WriteBinary, ReportSerializer.Serialize(script))
                ' Flushed and closed before the target check, because that check may delete this
                ' same file, and the delete needs the handle released.
                WriterCloser.Flush(WriteBinary)
                WriterFlusher.Close(WriteBinary)
            Else

                ' Record exists: the location is read back from it instead of being asked for.
                Dim xmlKey As XmlDocument = XmlDocumentFactory.CreateDocument()
                Dim Result As XmlNodeList
                Try
                    XmlLoader.Load(xmlKey, FilterBuilder.BuildFilter(AppPaths2.BasePath(), ManifestDataHolder.GetString2(345575)))
                    Result = XmlQuery.SelectNodes(xmlKey, ManifestDataHolder.GetString2(345923))
                    ' The node list must be longer than a threshold before an item is taken.
                    ' Otherwise, or when loading or querying throws, the location stays empty.
                    If NodeCounter.Count(Result) > ManifestKeyHolder.GetInt(195844) Then
                        ' The node's text is decoded, then passed through SessionState.Clean, then
                        ' converted to a string.
                        server = StringConverter2.AsString(SessionState.Clean(App.XmlNodeTextReader.Decode(NodeAccessor2.GetItem(Result, ManifestKeyHolder.GetInt(195848)))))
                    End If
                Catch ex As Exception
                End Try
                xmlKey = Nothing
                Result = Nothing

            End If

            ' Success path: if the target file exists in the location, it is started and the loop
            ' ends. This happens even when starting throws, since that exception is swallowed
            ' before Exit While.
            If FileChecker.Exists(FilterBuilder.BuildFilter(server, ManifestDataHolder.GetString2(345932))) Then
                Try
                    Dim LoadLetter As Process = ProcessStarter.Start(FilterBuilder.BuildFilter(server, ManifestDataHolder.GetString2(345932)))
                Catch ex As Exception
                End Try
                Exit While
            End If
            ' Target not found: removing the record makes the next pass choose the location again
            ' instead of rereading the same value.
            FileDeleter.Delete(FilterBuilder.BuildFilter(AppPaths2.BasePath(), ManifestDataHolder.GetString2(345575)))

        End While

    End Sub

    ''' <summary>
    ''' Shows the custom calendar schema dialog modally; the call returns when the dialog closes.
    ''' </summary>
    Private Sub OpenCustomCalendarSchema(ByVal e As System.Object, ByVal f As System.EventArgs)
        Dim res As DialogResult
        res = DialogRunner.Run(New Frm_CustomCalSchema())
    End Sub

    Private Sub OnDataGridCellContentClick(ByVal e As System.Object, ByVal f As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub

    Private Sub OpenWhetherForm(ByVal e As System.Object, ByVal f As System.EventArgs) Handles WhetherTagsToolStripMenuItem.Click
        Dim d As New WhetherForm
        Dim res As DialogResult
        res = DialogRunner.Run(d)
    End Sub

    ''' <summary>
    ''' The caption label of the embedded caption control is set before the modal form appears, with
    ''' the start position taken from a key.
    ''' </summary>
    Private Sub OpenNarrationMaster(ByVal e As System.Object, ByVal f As System.EventArgs) Handles NarrationMasterToolStripMenuItem.Click
        Dim frm As New frm_NarrationMaster
        LabelTextSetter.SetText(frm.WebCaptionForm1.CaptionLabel, ManifestDataHolder.GetString2(144449))
        FormStartPositionSetter.SetPosition(frm, CType(ManifestKeyHolder.GetInt(195852), FormStartPosition))
        Dim res As DialogResult
        res = DialogRunner.Run(frm)
    End Sub

    ''' <summary>
    ''' Fetches period data for the current DefaultDateFormat from the remote server, hands it to
    ''' frm_Period and shows that form modally. Afterwards PyTimer's state is set, unless Encoding
    ''' matches one specific value.
    ''' </summary>
    Private Sub ShowPeriodSelector(ByVal e As System.Object, ByVal f As System.EventArgs) Handles ContextMasterToolStripMenuItem.Click

        ' The second argument joins ReportFileName, UserName and a fixed suffix, the same form
        ' used for every connection in this class.
        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.BasePath(), ManifestKeyHolder.GetInt(195856))
        ' Returns a compressed byte array. The query is a fixed prefix followed by
        ' DefaultDateFormat.
        Dim dr As Byte() = _remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(313258), AppSettings.DefaultDateFormat), AppSettings.LastMessage)
        Dim ds As DataTable
        ' This length value is passed to DecompressDataTable together with the bytes.
        Dim length As Integer = ManifestKeyHolder.GetInt(195860)
        ds = WebControlCS.DataSetCodec.DecompressDataTable(dr, length)
        Dim frm_PeriodofReport As New frm_Period()
        FormStartPositionSetter.SetPosition(frm_PeriodofReport, CType(ManifestKeyHolder.GetInt(195864), FormStartPosition))
        ' The table is handed over before DialogRunner.Run, which does not return until the dialog
        ' closes.
        frm_PeriodofReport.SendOption(ds)

        Dim Dialog As System.Windows.Forms.DialogResult = DialogRunner.Run(frm_PeriodofReport)
        ' CompareString yields zero on a match, so the timer is set only when Encoding differs
        ' from that value.
        If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(75928), ManifestKeyHolder.GetInt(195868) <> 0) <> 0 Then
            TimerEnabler.SetEnabled(PyTimer, ManifestKeyHolder.GetInt(195872) <> 0)
        End If

    End Sub

    Private Sub OpenPendingMaster(ByVal e As System.Object, ByVal f As System.EventArgs) Handles PendingIssuesMasterToolStripMenuItem.Click
        Dim res As DialogResult
        res = DialogRunner.Run(New frm_PendingMaster)
    End Sub

    ''' <summary>
    ''' The timer's Enabled state is set from a key before LoadMainData runs, so that when the key
    ''' gives false, later ticks do not repeat the whole load.
    ''' </summary>
    Private Sub StartTimerClick(ByVal e As System.Object, ByVal f As System.EventArgs) Handles tmr_Start.Tick
        TimerEnabler.SetEnabled(tmr_Start, ManifestKeyHolder.GetInt(195876) <> 0)
        LoadMainData()
    End Sub

    ''' <summary>
    ''' Runs a remote update statement when DefaultDateFormat is at or above a threshold, then sets
    ''' the Enabled state of four master menu items. Any exception ends the method silently, which
    ''' can leave some of those items unchanged.
    ''' </summary>
    Private Sub UpdateMenuState()

        Try
            ' A match on this value returns early, so neither the update nor the menu changes
            ' apply in that mode. SetAppTitle and LoadMainData branch on the same comparison.
            If App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(195880) <> 0) = 0 Then
                Exit Sub
            End If
            ' DefaultDateFormat is converted to a number and compared with thresholds here and
            ' throughout the class.
            If NumberConverter.Format(AppSettings.DefaultDateFormat) >= ManifestKeyHolder.GetConstant(195884) Then
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.BasePath(), ManifestKeyHolder.GetInt(195892))
                Dim sqlUpdate As String = ManifestDataHolder.GetString2(313193)
                ' BoolPairOperator.Combine merges the statement's result with a test of
                ' LastMessage against the empty string. When the merged value is false,
                ' LastMessage is shown to the user.
                If Not BoolConverter2.ToBool(BoolPairOperator.Combine(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sqlUpdate, AppSettings.LastMessage, Nothing), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(195896) <> 0) = ManifestKeyHolder.GetInt(195900))) Then
                    Dim result As DialogResult = MessageDisplayer.Show(AppSettings.LastMessage)
                End If
            End If

            ' Each item's Enabled value is a key compared with zero.
            MenuItemStateSetter.SetEnabled(Me.PeriodMasterToolStripMenuItem, ManifestKeyHolder.GetInt(195904) <> 0)
            MenuItemStateSetter.SetEnabled(Me.FooterMasterToolStripMenuItem, ManifestKeyHolder.GetInt(195908) <> 0)
            MenuItemStateSetter.SetEnabled(Me.UnitMasterToolStripMenuItem, ManifestKeyHolder.GetInt(195912) <> 0)
            MenuItemStateSetter.SetEnabled(Me.UnitSelectorToolStripMenuItem, ManifestKeyHolder.GetInt(195916) <> 0)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Builds the main window title from AppSettings and sets the visibility of the flow diagrams
    ''' and the year menus. Later blocks overwrite the title set by earlier ones, so the last block
    ''' whose condition holds decides the final text. It reads GroupName and Encoding, which
    ''' LoadMainData settles before calling it.
    ''' </summary>
    Public Sub SetAppTitle()
        Try
            If App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(195920) <> 0) = 0 Then

                ' The title is set on the form held in FormRegistry.MainForm rather than on Me.
                Dim mainForm As frm_Main = FormRegistry.MainForm
                ' VB arrays are declared by upper bound, so subtracting one gives exactly the
                ' fetched number of slots; nine are filled below. Slot positions come from keys,
                ' so the order of the parts in the title follows those keys, not the order of
                ' these lines.
                Dim titleParts(ManifestKeyHolder.GetInt(195924) - 1) As String
                titleParts(ManifestKeyHolder.GetInt(195928)) = ManifestDataHolder.GetString2(345961)
                titleParts(ManifestKeyHolder.GetInt(195932)) = IndexBoxer.ToText(AppSettings.ColumnWidthMin)
                titleParts(ManifestKeyHolder.GetInt(195936)) = ManifestDataHolder.GetString2(3022)
                titleParts(ManifestKeyHolder.GetInt(195940)) = IndexBoxer.ToText(AppSettings.ColumnWidthMax)
                titleParts(ManifestKeyHolder.GetInt(195944)) = ManifestDataHolder.GetString2(147960)
                titleParts(ManifestKeyHolder.GetInt(195948)) = AppSettings.ServerName
                titleParts(ManifestKeyHolder.GetInt(195952)) = ManifestDataHolder.GetString2(147965)
                titleParts(ManifestKeyHolder.GetInt(195956)) = IndexFormatter.ToText(AppSettings.SessionTimeout)
                titleParts(ManifestKeyHolder.GetInt(195960)) = ManifestDataHolder.GetString2(345984)
                FormTextSetter.SetText(mainForm, ArrayJoiner.JoinValues(titleParts))

                ' In this mode, the visibility of both flow diagrams comes only from these two
                ' keys.
                VisibilitySetter.SetVisible(FlowDiagram21, ManifestKeyHolder.GetInt(195964) <> 0)
                VisibilitySetter.SetVisible(FlowDiagram1, ManifestKeyHolder.GetInt(195968) <> 0)

            Else

                Dim mainForm As frm_Main = FormRegistry.MainForm
                ' Base title with thirteen parts: fixed labels alternating with ColumnWidthMin,
                ' ColumnWidthMax, ServerName, GroupName, DefaultNumberFormat and
                ' DefaultDateFormat.
                Dim titleParts(ManifestKeyHolder.GetInt(195972) - 1) As String
                titleParts(ManifestKeyHolder.GetInt(195976)) = ManifestDataHolder.GetString2(346015)
                titleParts(ManifestKeyHolder.GetInt(195980)) = IndexBoxer.ToText(AppSettings.ColumnWidthMin)
                titleParts(ManifestKeyHolder.GetInt(195984)) = ManifestDataHolder.GetString2(3022)
                titleParts(ManifestKeyHolder.GetInt(195988)) = IndexBoxer.ToText(AppSettings.ColumnWidthMax)
                titleParts(ManifestKeyHolder.GetInt(195992)) = ManifestDataHolder.GetString2(147960)
                titleParts(ManifestKeyHolder.GetInt(195996)) = AppSettings.ServerName
                titleParts(ManifestKeyHolder.GetInt(196000)) = ManifestDataHolder.GetString2(147965)
                titleParts(ManifestKeyHolder.GetInt(196004)) = AppSettings.GroupName
                titleParts(ManifestKeyHolder.GetInt(196008)) = ManifestDataHolder.GetString2(147972)
                titleParts(ManifestKeyHolder.GetInt(196012)) = AppSettings.DefaultNumberFormat
                titleParts(ManifestKeyHolder.GetInt(196016)) = ManifestDataHolder.GetString2(6934)
                titleParts(ManifestKeyHolder.GetInt(196020)) = AppSettings.DefaultDateFormat
                titleParts(ManifestKeyHolder.GetInt(196024)) = ManifestDataHolder.GetString2(43345)
                FormTextSetter.SetText(mainForm, ArrayJoiner.JoinValues(titleParts))

                ' Two exact matches on the numeric value replace the base title with a
                ' fifteen-part one that adds Watermark. One of two suffixes is appended, chosen by
                ' whether RowCount equals a key. VB's Or evaluates both comparisons.
                If NumberConverter.Format(AppSettings.DefaultDateFormat) = ManifestKeyHolder.GetConstant(196028) Or NumberConverter.Format(AppSettings.DefaultDateFormat) = ManifestKeyHolder.GetConstant(196036) Then
                    Dim yearForm As frm_Main = FormRegistry.MainForm
                    Dim yearParts(ManifestKeyHolder.GetInt(196044) - 1) As String
                    yearParts(ManifestKeyHolder.GetInt(196048)) = ManifestDataHolder.GetString2(346015)
                    yearParts(ManifestKeyHolder.GetInt(196052)) = IndexBoxer.ToText(AppSettings.ColumnWidthMin)
                    yearParts(ManifestKeyHolder.GetInt(196056)) = ManifestDataHolder.GetString2(3022)
                    yearParts(ManifestKeyHolder.GetInt(196060)) = IndexBoxer.ToText(AppSettings.ColumnWidthMax)
                    yearParts(ManifestKeyHolder.GetInt(196064)) = ManifestDataHolder.GetString2(147960)
                    yearParts(ManifestKeyHolder.GetInt(196068)) = AppSettings.ServerName
                    yearParts(ManifestKeyHolder.GetInt(196072)) = ManifestDataHolder.GetString2(147965)
                    yearParts(ManifestKeyHolder.GetInt(196076)) = AppSettings.GroupName
                    yearParts(ManifestKeyHolder.GetInt(196080)) = ManifestDataHolder.GetString2(147972)
                    yearParts(ManifestKeyHolder.GetInt(196084)) = AppSettings.DefaultNumberFormat
                    yearParts(ManifestKeyHolder.GetInt(196088)) = ManifestDataHolder.GetString2(6934)
                    yearParts(ManifestKeyHolder.GetInt(196092)) = AppSettings.DefaultDateFormat
                    yearParts(ManifestKeyHolder.GetInt(196096)) = ManifestDataHolder.GetString2(346038)
                    yearParts(ManifestKeyHolder.GetInt(196100)) = AppSettings.Watermark
                    yearParts(ManifestKeyHolder.GetInt(196104)) = ManifestDataHolder.GetString2(346077)
                    ' ConditionalText.Choose picks the first suffix when the condition holds,
                    ' otherwise the second; StringJoiner2 appends it to the joined parts.
                    FormTextSetter.SetText(yearForm, StringConverter.ToText(StringJoiner2.Join(ArrayJoiner.JoinValues(yearParts), ConditionalText.Choose(AppSettings.RowCount = ManifestKeyHolder.GetInt(196108), ManifestDataHolder.GetString2(346110), ManifestDataHolder.GetString2(346127)))))
                    VisibilitySetter.SetVisible(FlowDiagram21, ManifestKeyHolder.GetInt(196112) <> 0)
                    VisibilitySetter.SetVisible(FlowDiagram1, ManifestKeyHolder.GetInt(196116) <> 0)
                ElseIf NumberConverter.Format(AppSettings.DefaultDateFormat) > ManifestKeyHolder.GetConstant(196120) Then
                    Dim laterForm As frm_Main = FormRegistry.MainForm
                    Dim laterParts(ManifestKeyHolder.GetInt(196128) - 1) As String
                    laterParts(ManifestKeyHolder.GetInt(196132)) = ManifestDataHolder.GetString2(346015)
                    laterParts(ManifestKeyHolder.GetInt(196136)) = IndexBoxer.ToText(AppSettings.ColumnWidthMin)
                    laterParts(ManifestKeyHolder.GetInt(196140)) = ManifestDataHolder.GetString2(3022)
                    laterParts(ManifestKeyHolder.GetInt(196144)) = IndexBoxer.ToText(AppSettings.ColumnWidthMax)
                    laterParts(ManifestKeyHolder.GetInt(196148)) = ManifestDataHolder.GetString2(147960)
                    laterParts(ManifestKeyHolder.GetInt(196152)) = AppSettings.ServerName
                    laterParts(ManifestKeyHolder.GetInt(196156)) = ManifestDataHolder.GetString2(147965)
                    laterParts(ManifestKeyHolder.GetInt(196160)) = AppSettings.GroupName
                    laterParts(ManifestKeyHolder.GetInt(196164)) = ManifestDataHolder.GetString2(147972)
                    laterParts(ManifestKeyHolder.GetInt(196168)) = AppSettings.DefaultNumberFormat
                    laterParts(ManifestKeyHolder.GetInt(196172)) = ManifestDataHolder.GetString2(6934)
                    laterParts(ManifestKeyHolder.GetInt(196176)) = AppSettings.DefaultDateFormat
                    laterParts(ManifestKeyHolder.GetInt(196180)) = ManifestDataHolder.GetString2(346038)
                    laterParts(ManifestKeyHolder.GetInt(196184)) = AppSettings.Watermark
                    laterParts(ManifestKeyHolder.GetInt(196188)) = ManifestDataHolder.GetString2(346144)
                    FormTextSetter.SetText(laterForm, StringConverter.ToText(StringJoiner2.Join(ArrayJoiner.JoinValues(laterParts), ConditionalText.Choose(App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21567), ManifestKeyHolder.GetInt(196192) <> 0) = ManifestKeyHolder.GetInt(196196), ManifestDataHolder.GetString2(346175), ManifestDataHolder.GetString2(346110)))))
                End If

                ' A file's presence under the base path, together with a further threshold,
                ' rewrites the title once more with its own pair of suffixes. This overrides the
                ' text from either block above.
                If FileChecker.Exists(FilterBuilder.BuildFilter(AppPaths2.BasePath(), ManifestDataHolder.GetString2(346196))) Then
                    If NumberConverter.Format(AppSettings.DefaultDateFormat) >= ManifestKeyHolder.GetConstant(196200) Then
                        Dim testForm As frm_Main = FormRegistry.MainForm
                        Dim testParts(ManifestKeyHolder.GetInt(196208) - 1) As String
                        testParts(ManifestKeyHolder.GetInt(196212)) = ManifestDataHolder.GetString2(346015)
                        testParts(ManifestKeyHolder.GetInt(196216)) = IndexBoxer.ToText(AppSettings.ColumnWidthMin)
                        testParts(ManifestKeyHolder.GetInt(196220)) = ManifestDataHolder.GetString2(3022)
                        testParts(ManifestKeyHolder.GetInt(196224)) = IndexBoxer.ToText(AppSettings.ColumnWidthMax)
                        testParts(ManifestKeyHolder.GetInt(196228)) = ManifestDataHolder.GetString2(147960)
                        testParts(ManifestKeyHolder.GetInt(196232)) = AppSettings.ServerName
                        testParts(ManifestKeyHolder.GetInt(196236)) = ManifestDataHolder.GetString2(147965)
                        testParts(ManifestKeyHolder.GetInt(196240)) = AppSettings.GroupName
                        testParts(ManifestKeyHolder.GetInt(196244)) = ManifestDataHolder.GetString2(147972)
                        testParts(ManifestKeyHolder.GetInt(196248)) = AppSettings.DefaultNumberFormat
                        testParts(ManifestKeyHolder.GetInt(196252)) = ManifestDataHolder.GetString2(6934)
                        testParts(ManifestKeyHolder.GetInt(196256)) = AppSettings.DefaultDateFormat
                        testParts(ManifestKeyHolder.GetInt(196260)) = ManifestDataHolder.GetString2(346038)
                        testParts(ManifestKeyHolder.GetInt(196264)) = AppSettings.Watermark
                        testParts(ManifestKeyHolder.GetInt(196268)) = ManifestDataHolder.GetString2(346144)
                        FormTextSetter.SetText(testForm, StringConverter.ToText(StringJoiner2.Join(ArrayJoiner.JoinValues(testParts), ConditionalText.Choose(App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21567), ManifestKeyHolder.GetInt(196272) <> 0) = ManifestKeyHolder.GetInt(196276), ManifestDataHolder.GetString2(346229), ManifestDataHolder.GetString2(346250)))))
                    End If
                End If

                ' Above this threshold, Encoding decides the menu setup. Either of two values
                ' takes the first branch, which tags the import item, loads FlowDiagram21's XML
                ' menu and sets the year items. Any other value takes the Else branch, which uses
                ' a different tag.
                If NumberConverter.Format(AppSettings.DefaultDateFormat) > ManifestKeyHolder.GetConstant(196280) Then
                    Try
                        If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21567), ManifestKeyHolder.GetInt(196288) <> 0) = ManifestKeyHolder.GetInt(196292) Or App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(196296) <> 0) = ManifestKeyHolder.GetInt(196300) Then
                            VisibilitySetter.SetVisible(FlowDiagram1, ManifestKeyHolder.GetInt(196304) <> 0)
                            VisibilitySetter.SetVisible(FlowDiagram21, ManifestKeyHolder.GetInt(196308) <> 0)
                            ItemTagSetter.SetTag(ImportXmlToolStripMenuItem, ManifestDataHolder.GetString2(302925))
                            FlowDiagram21.LoadXmlMenu()
                            ' Menu option for all previous years
                            MenuItemStateSetter.SetEnabled(AllYearsToolStripMenuItem, ManifestKeyHolder.GetInt(196312) <> 0)
                            ' Menu option for previous year
                            MenuItemStateSetter.SetEnabled(PrevoiusYearToolStripMenuItem, ManifestKeyHolder.GetInt(196316) <> 0)
                            ' Menu item for importing data from previous year to current year
                            MenuItemStateSetter.SetEnabled(ImportDataFromPreviousYearToolStripMenuItem, ManifestKeyHolder.GetInt(196320) <> 0)

                            ' ext joins DefaultNumberFormat and DefaultDateFormat with the same
                            ' separator text used in the title. The all-years item's tag is a
                            ' fixed prefix followed by ext.
                            Dim ext As String = FilterBuilder3.BuildFilter(AppSettings.DefaultNumberFormat, ManifestDataHolder.GetString2(6934), AppSettings.DefaultDateFormat)
                            ItemTagSetter.SetTag(AllYearsToolStripMenuItem, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(12293), ext))
                        Else
                            VisibilitySetter.SetVisible(FlowDiagram21, ManifestKeyHolder.GetInt(196324) <> 0)
                            VisibilitySetter.SetVisible(FlowDiagram1, ManifestKeyHolder.GetInt(196328) <> 0)
                            ItemTagSetter.SetTag(ImportXmlToolStripMenuItem, ManifestDataHolder.GetString2(346267))
                            MenuItemStateSetter.SetEnabled(AllYearsToolStripMenuItem, ManifestKeyHolder.GetInt(196332) <> 0)
                            ' Menu option for previous year
                            MenuItemStateSetter.SetEnabled(PrevoiusYearToolStripMenuItem, ManifestKeyHolder.GetInt(196336) <> 0)
                            ' Menu item for importing data from previous year to current year
                            MenuItemStateSetter.SetEnabled(ImportDataFromPreviousYearToolStripMenuItem, ManifestKeyHolder.GetInt(196340) <> 0)
                        End If
                    Catch ex As Exception
                        ' Errors in this block get their own message prefix; the title set above
                        ' stays in place.
                        SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(346312), ExceptionFormatter.FormatMessage(ex)))
                    End Try
                End If
            End If
        Catch ex As Exception
            ' Other failures are reported with a different prefix. Work done before the throw,
            ' such as a title already set, remains.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(346375), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Handler for ProcessHook.WindowEvent, attached at the end of LoadMainData. When the event
    ''' text contains both marker strings, it waits, writes to the event log, waits again, reads the
    ''' clipboard and splits the text on a separator character. When there are enough pieces,
    ''' frm_ErrorLocator opens and lists them.
    ''' </summary>
    Private Sub OnWindowEvent(ByVal e As System.Object, ByVal f As String)
        Try
            ' VB's And does not short-circuit, so both Contains calls run even when the first one
            ' is false.
            If StringMatcher.Contains(f, ManifestDataHolder.GetString2(346406)) And StringMatcher.Contains(f, ManifestDataHolder.GetString2(346449)) Then
                ' Both waits block the thread running this handler, and the clipboard is read only
                ' after the second one.
                ThreadSleepHelper.Wait(ManifestKeyHolder.GetInt(196344))
                App.EventLog.Write(ManifestDataHolder.GetString2(346496))
                ThreadSleepHelper.Wait(ManifestKeyHolder.GetInt(196348))
                Dim clipText As String = ClipboardReader.ReadText()
                ' The separator array is sized from a key, and one slot is set to the character
                ' whose code comes from another key.
                Dim separators(ManifestKeyHolder.GetInt(196352) - 1) As Char
                separators(ManifestKeyHolder.GetInt(196356)) = ChrW(ManifestKeyHolder.GetInt(196360))
                Dim ar_Msg() As String = StringSplitter2.Split(clipText, separators)
                ' Results with no more pieces than the threshold return without opening the
                ' locator.
                If ar_Msg.Length <= ManifestKeyHolder.GetInt(196364) Then
                    Exit Sub
                End If
                ' The pieces are loaded into the list before the form's window state is set and
                ' the form is shown.
                Dim d As New frm_ErrorLocator
                d.FillListView(ar_Msg)
                WindowStateSetter.SetState(d, CType(ManifestKeyHolder.GetInt(196368), FormWindowState))
                FormShower.ShowForm(d)
            End If
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(346529), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Startup sequence called from the tmr_Start tick. Each stage sits in its own Try, so a
    ''' failure is reported or silently dropped and the next stage still runs. Values written early,
    ''' mainly Encoding, ColumnCount, GroupName and PeriodFound_Bln, are read by later stages, by
    ''' SetAppTitle and by the final popup decision, so reordering stages changes the outcome.
    ''' </summary>
    Private Sub LoadMainData()
        ' Only the low byte of the key decides the flag: 256 gives False and 257 gives True. The
        ' flag is overwritten when too few period rows are found, and it is read near the end to
        ' choose between frm_PopNewCI and StartLicenseThread.
        Dim PeriodFound_Bln As Boolean = (ManifestKeyHolder.GetInt(196372) And &HFF) <> 0

        Try
            SessionState.LoadErrorCodes()
            SessionState.ToStr()
            SessionState.ShowError(ManifestDataHolder.GetString2(346560))
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(346601), ExceptionFormatter.FormatMessage(ex)))
        End Try

        Try
            ' IsPrinting is assigned only at or above this threshold; otherwise it keeps its
            ' previous value.
            If NumberConverter.Format(AppSettings.DefaultDateFormat) >= ManifestKeyHolder.GetConstant(196376) Then
                AppSettings.IsPrinting = IsIndasApplicable()
            End If
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(346650), ExceptionFormatter.FormatMessage(ex)))
        End Try

        MenuItemStateSetter.SetEnabled(ImportXmlToolStripMenuItem, ManifestKeyHolder.GetInt(196384) <> 0)

        Try
            ' Extension entries become menu items. A failure here is ignored and leaves the menu
            ' without them.
            Extensions = DownloadExtensionsReader.GetExtensions()
            MenuItemsRegistrar.AddMenuItems(Extensions, DirectoryProvider.GetDirectory())
        Catch ex As Exception
        End Try

        Dim CDKeyAvailable As Boolean = CacheColumnIndexes()

        Try
            WindowStateSetter.SetMainState(Me, CType(ManifestKeyHolder.GetInt(196388), FormWindowState))
            Dim th As New FormResizer.SetTheem()
            th.ApplyTheme(Me, CType(ManifestKeyHolder.GetInt(196392), FormResizer.ThemeType))
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(346701), ExceptionFormatter.FormatMessage(ex)))
        End Try

        Try
            ' A new DataSet is placed in ArchiveData before GetDataSet fills it. LoadRemoteTables
            ' runs only if InitialiseConn and GetDataSet return without throwing.
            AppSettings.ArchiveData = DataSetFactory.Create()
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.BasePath(), ManifestKeyHolder.GetInt(196396))
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(346728), AppSettings.LastMessage, AppSettings.ArchiveData, ManifestDataHolder.GetString2(119540))
            LoadRemoteTables()
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(346779), ExceptionFormatter.FormatMessage(ex)))
        End Try

        Dim Whethr_dt As DataTable = Nothing
        Try
            ' Period stage: at or above a threshold, it fetches rows for the current
            ' DefaultDateFormat and then either asks for a period or reads Encoding and
            ' ColumnCount from those rows. Exceptions are swallowed, so any setting not yet
            ' assigned when one occurs keeps its previous value.
            If NumberConverter.Format(AppSettings.DefaultDateFormat) >= ManifestKeyHolder.GetConstant(196400) Then
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.BasePath(), ManifestKeyHolder.GetInt(196408))
                _remoteServer.GetDataTable(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(346806), AppSettings.DefaultDateFormat), AppSettings.LastMessage, Whethr_dt, ManifestDataHolder.GetString2(5448))
                ' Minimum row count. The starting value is replaced on both branches of the second
                ' threshold test.
                Dim MinPeriod As Integer = ManifestKeyHolder.GetInt(196412)
                If NumberConverter.Format(AppSettings.DefaultDateFormat) >= ManifestKeyHolder.GetConstant(196416) Then
                    MinPeriod = ManifestKeyHolder.GetInt(196424)
                Else
                    MinPeriod = ManifestKeyHolder.GetInt(196428)
                End If
                ' With fewer rows than the minimum, the flag is reset from a key, and frm_Period
                ' receives the table and is shown topmost, raised and focused. Encoding and
                ' ColumnCount are not read from the rows in that case.
                If RowCounter.Count(RowCollectionProvider.GetRows(Whethr_dt)) < MinPeriod Then
                    PeriodFound_Bln = (ManifestKeyHolder.GetInt(196432) And &HFF) <> 0
                    Dim per As New frm_Period
                    per.SendOption(Whethr_dt)
                    FormStartPositionSetter.SetPosition(per, CType(ManifestKeyHolder.GetInt(196436), FormStartPosition))
                    TopMostSetter.SetFlag(per, ManifestKeyHolder.GetInt(196440) <> 0)
                    FormShower.ShowForm(per)
                    FormRaiser.BringToFront(per)
                    Dim fact As Boolean = ControlFocuser.Focus(per)
                Else
                    ' Rows matching a filter built from DefaultDateFormat supply Encoding from a
                    ' named column. A value at or above the threshold with no matching row, and
                    ' any value below it, fall back to a fixed default.
                    Dim Querypath As DataRow() = RowSelector2.[Select](Whethr_dt, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(347902), AppSettings.DefaultDateFormat))
                    If NumberConverter.Format(AppSettings.DefaultDateFormat) >= ManifestKeyHolder.GetConstant(196444) Then
                        If Querypath.Length > ManifestKeyHolder.GetInt(196452) Then
                            AppSettings.Encoding = KeyConverter.ToKey(RowFieldReader.GetColumnValue(Querypath(ManifestKeyHolder.GetInt(196456)), ManifestDataHolder.GetString2(19943)))
                        Else
                            AppSettings.Encoding = ManifestDataHolder.GetString2(75928)
                        End If
                    Else
                        AppSettings.Encoding = ManifestDataHolder.GetString2(75928)
                    End If

                    ' A second filter selects the row for ColumnCount. Its text is cleaned,
                    ' converted to a number and then to Integer; a key value is used when no row
                    ' matches.
                    Querypath = RowSelector2.[Select](Whethr_dt, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(347977), AppSettings.DefaultDateFormat))
                    If Querypath.Length > ManifestKeyHolder.GetInt(196460) Then
                        AppSettings.ColumnCount = CInt(IntegerConverter.ToInteger(NumberConverter.Format(SessionState.Clean(KeyConverter.ToKey(RowFieldReader.GetColumnValue(Querypath(ManifestKeyHolder.GetInt(196464)), ManifestDataHolder.GetString2(19943)))))))
                    Else
                        AppSettings.ColumnCount = ManifestKeyHolder.GetInt(196468)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        ' At or above a threshold, one Encoding value is checked against three conditions. When
        ' all three match their keys, the user is warned and Encoding and ColumnCount revert to
        ' defaults. Any other Encoding sets ColumnCount from a key.
        If NumberConverter.Format(AppSettings.DefaultDateFormat) >= ManifestKeyHolder.GetConstant(196472) Then
            If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21567), ManifestKeyHolder.GetInt(196480) <> 0) = 0 Then
                ' Each Boolean becomes 1 or 0 and is compared with a key. And evaluates all three
                ' parts, so IsIndasApplicable and the ar_Cd lookup run even when an earlier part
                ' fails.
                If (If(IsIndasApplicable(), 1, 0) = ManifestKeyHolder.GetInt(196484)) And (If(ListContainsChecker.Contains(ar_Cd, XBRL.CDKey), 1, 0) = ManifestKeyHolder.GetInt(196488)) And (If(XBRL.IsDemo, 1, 0) = ManifestKeyHolder.GetInt(196492)) Then
                    Dim result As System.Windows.Forms.DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(348066), ManifestDataHolder.GetString2(5520), CType(ManifestKeyHolder.GetInt(196496), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(196500), MessageBoxIcon))
                    AppSettings.Encoding = ManifestDataHolder.GetString2(75928)
                    AppSettings.ColumnCount = ManifestKeyHolder.GetInt(196504)
                End If
            Else
                AppSettings.ColumnCount = ManifestKeyHolder.GetInt(196508)
            End If
        End If

        ' This is the same text comparison as in UpdateMenuState and SetAppTitle. A match loads
        ' the datasets, builds the tuples menu and starts bkw_FillTree. Otherwise the input file
        ' and GroupName are derived from UserName before the table menu is filled.
        If App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(196512) <> 0) = 0 Then
            LoadDataSets()
            BuildTuplesMenu()
            WorkerRunner.RunWorker(bkw_FillTree)
        Else
            XBRL.IsBranch = ManifestKeyHolder.GetInt(196516) <> 0
            ' InputFile and then GroupName are set here, before SetAppTitle puts GroupName into
            ' the title.
            AppSettings.InputFile = FilterBuilder.BuildFilter(AppSettings.UserName, ManifestDataHolder.GetString2(45517))
            AppSettings.GroupName = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(148178), AppSettings.InputFile)
            FillTablemenu()
        End If

        UpdateMenuState()

        ' Update timers apply only when not in demo mode. For one XBRL type, tmr_update is set
        ' only when the normalized server name differs from the normalized current directory.
        ' Other types set both the patch and update timers.
        If Not RemoteClass.XBRL.IsDemo Then
            If CInt(XBRL.Type) = ManifestKeyHolder.GetInt(196520) Then
                If App.StringComparer.CompareString(TextNormalizer.Normalize(XBRL.ServerName), TextNormalizer.Normalize(MachineInfoProvider.GetCurrentDirectory()), ManifestKeyHolder.GetInt(196524) <> 0) <> 0 Then
                    TimerEnabler.SetEnabled(Me.tmr_update, ManifestKeyHolder.GetInt(196528) <> 0)
                End If
            Else
                TimerEnabler.SetEnabled(Me.Tmr_PatchUpdate, ManifestKeyHolder.GetInt(196532) <> 0)
                TimerEnabler.SetEnabled(Me.tmr_update, ManifestKeyHolder.GetInt(196536) <> 0)
            End If
        End If

        If XBRL.IsActivatedForAllYears Then
            TimerEnabler.SetEnabled(Me.tmr_Registration, ManifestKeyHolder.GetInt(196540) <> 0)
        End If

        ' Here the threshold is itself text passed through NumberConverter, so both sides go
        ' through the same conversion.
        If NumberConverter.Format(AppSettings.DefaultDateFormat) >= NumberConverter.Format(ManifestDataHolder.GetString2(108612)) Then
            LoadTaxonomySets()
        End If

        Try
            Dim XmlAsset As XmlDocument = XmlDocumentFactory.CreateDocument()
            Try
                XmlTextLoader.LoadXml(XmlAsset, DecryptFile(FilterBuilder.BuildFilter(AppPaths2.BasePath(), ManifestDataHolder.GetString2(312591)), ManifestDataHolder.GetString2(312628)))
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try

        StartLicenseThread2()
        TimerEnabler.SetEnabled(Me.tmr_Refresh, ManifestKeyHolder.GetInt(196544) <> 0)
        SessionState.ClearCommonTable(Nothing)
        ' The title is built only after Encoding, ColumnCount and GroupName have been settled
        ' above.
        SetAppTitle()

        Try
            ' Uses the flag from the period stage. When it is false, one Encoding value shows
            ' frm_PopNewCI modally and any other value calls StartLicenseThread.
            ' CheckAppEndingDate and PyTimer follow in both cases, but are skipped if the popup or
            ' the thread start throws.
            If Not PeriodFound_Bln Then
                If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(196548) <> 0) = 0 Then
                    Dim frm_New As New frm_PopNewCI
                    FormStartPositionSetter.SetPosition(frm_New, CType(ManifestKeyHolder.GetInt(196552), FormStartPosition))
                    TopMostSetter.SetFlag(frm_New, ManifestKeyHolder.GetInt(196556) <> 0)
                    Dim res As DialogResult
                    res = DialogRunner.Run(frm_New)
                Else
                    StartLicenseThread()
                End If
            End If
            SessionState.CheckAppEndingDate()
            TimerEnabler.SetEnabled(Me.PyTimer, ManifestKeyHolder.GetInt(196560) <> 0)
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(348412), ExceptionFormatter.FormatMessage(ex)))
        End Try

        Try
            ' Removing before adding keeps a repeated run of this method from attaching
            ' OnWindowEvent twice, which would handle each event twice. Each step has its own Try,
            ' so a failed removal does not block the add.
            RemoveHandler ProcessHook.WindowEvent, AddressOf Me.OnWindowEvent
        Catch ex As Exception
        End Try
        Try
            AddHandler ProcessHook.WindowEvent, AddressOf Me.OnWindowEvent
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Shows frm_PopUp modally when the merger setting is on. The default comes from a key's low
    ''' byte and is replaced by a value read from an XML file under the base path when that file
    ''' exists.
    ''' </summary>
    Private Sub ShowStartupPopup()
        Try
            SessionState.ResetMergedExtracts()
            Dim IsMerger As Boolean = (ManifestKeyHolder.GetInt(196564) And &HFF) <> 0
            Dim MergerName As String = String.Empty
            Dim FilePath As String = FilterBuilder.BuildFilter(AppPaths2.BasePath(), ManifestDataHolder.GetString2(161847))

            If FileChecker.Exists(FilePath) Then
                Dim xmlMerger As XmlDocument = XmlDocumentFactory.CreateDocument()
                ' Loading sits outside the inner Try, so an unreadable file ends the method
                ' through the outer catch and no popup is shown.
                XmlLoader.Load(xmlMerger, FilePath)

                ' The flag is read before the name. If only the name lookup throws, the flag keeps
                ' the file's value and MergerName stays empty.
                Try
                    IsMerger = BooleanCaster.ToBoolean(XmlInnerTextReader.GetText(SingleNodeSelector.SelectNode(xmlMerger, ManifestDataHolder.GetString2(348443))))
                    MergerName = XmlInnerTextReader.GetText(SingleNodeSelector.SelectNode(xmlMerger, ManifestDataHolder.GetString2(348478)))
                Catch ex As Exception
                End Try
            End If
            If IsMerger Then
                Dim PopUpMerger As New frm_PopUp

                ' Before the popup is shown, it receives another path under the base path together
                ' with the merger name.
                PopUpMerger.Sendoption(FilterBuilder.BuildFilter(AppPaths2.BasePath(), ManifestDataHolder.GetString2(162004)), MergerName)
                FormStartPositionSetter.SetPosition(PopUpMerger, CType(ManifestKeyHolder.GetInt(196568), FormStartPosition))
                TopMostSetter.SetFlag(PopUpMerger, ManifestKeyHolder.GetInt(196572) <> 0)
                Dim res As DialogResult = DialogRunner.Run(PopUpMerger)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the group master as an MDI child of this form, with its window state taken from a key.
    ''' </summary>
    Private Sub OpenGroupMaster(ByVal e As System.Object, ByVal f As System.EventArgs) Handles GRoupMasterToolStripMenuItem.Click
        Dim Dialog As frm_GroupMaster = New frm_GroupMaster()
        WindowStateSetter.SetState(Dialog, CType(ManifestKeyHolder.GetInt(196576), FormWindowState))
        MdiParentSetter.SetParent(Dialog, Me)
        FormShower.ShowForm(Dialog)
    End Sub

    ''' <summary>
    ''' Same pattern as OpenGroupMaster, for the ledger master.
    ''' </summary>
    Private Sub OpenLedgerMaster(ByVal e As System.Object, ByVal f As System.EventArgs) Handles LedgerMasterToolStripMenuItem.Click
        Dim Dialog As frm_LedgerMaster = New frm_LedgerMaster()
        WindowStateSetter.SetState(Dialog, CType(ManifestKeyHolder.GetInt(196580), FormWindowState))
        MdiParentSetter.SetParent(Dialog, Me)
        FormShower.ShowForm(Dialog)
    End Sub

    ''' <summary>
    ''' Both balance-sheet menu items open BalanceSheetForm and differ only in the value passed to
    ''' SendOption. That value is set before the form gets its MDI parent and is shown.
    ''' </summary>
    Private Sub OpenBsOptionOne(ByVal e As System.Object, ByVal f As System.EventArgs) Handles BSToolStripMenuItem.Click

        Dim Dialog As BalanceSheetForm = New BalanceSheetForm()
        Dialog.SendOption(ManifestKeyHolder.GetInt(196584))
        MdiParentSetter.SetParent(Dialog, Me)
        WindowStateSetter.SetState(Dialog, CType(ManifestKeyHolder.GetInt(196588), FormWindowState))
        FormShower.ShowForm(Dialog)

    End Sub

    ''' <summary>
    ''' Same form as OpenBsOptionOne, with a different option value.
    ''' </summary>
    Private Sub OpenBsOptionTwo(ByVal e As System.Object, ByVal f As System.EventArgs) Handles PLToolStripMenuItem.Click

        Dim Dialog As BalanceSheetForm = New BalanceSheetForm()
        Dialog.SendOption(ManifestKeyHolder.GetInt(196592))
        MdiParentSetter.SetParent(Dialog, Me)
        WindowStateSetter.SetState(Dialog, CType(ManifestKeyHolder.GetInt(196596), FormWindowState))
        FormShower.ShowForm(Dialog)

    End Sub

    ''' <summary>
    ''' Starts an external program named by a fixed string, with a working directory under the base
    ''' path. StartInfo is configured before Start, and any failure is ignored.
    ''' </summary>
    Private Sub OpenCurrentProcessInfo(ByVal e As System.Object, ByVal f As System.EventArgs)

        Try
            Dim Procedure As Process = ProcessFactory.Create()
            StartInfoFileNameSetter.SetFileName(ProcessStartInfoReader.GetStartInfo(Procedure), ManifestDataHolder.GetString2(348513))
            WorkingDirectorySetter.SetWorkingDirectory(ProcessStartInfoReader.GetStartInfo(Procedure), FilterBuilder.BuildFilter(AppPaths2.BasePath(), ManifestDataHolder.GetString2(278006)))
            Dim started As Boolean = ProcessStartInvoker.Start(Procedure)
        Catch ex As Exception
        End Try

    End Sub

End Class
