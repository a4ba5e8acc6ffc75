' Handles main-window menu commands that open tagging, notes-tagging, audit, director and
' fixed-asset child windows, and holds the remote-database helpers those commands call. Most child
' forms live in a FormRegistry slot and are created, bound to FormRegistry.MainForm and shown only
' when the slot is empty or its form is closed; otherwise the existing form is focused. The two
' tagging handlers branch on AppSettings.DefaultDateFormat, on an already open Excel or Word form,
' on XBRL.ProductType and on CountPendingRecords. In the download case they fetch one row from
' _remoteServer, write its bytes to a file under the application path and hand that path to a new
' Excel or Word form. Session work opened with SessionState.BeginWork is tracked so it is ended
' once, and each tagging handler is guarded by a flag and always arms a state timer in its Finally
' block.
Imports App

Partial Public Class frm_Main
    Inherits Form

    ''' <summary>
    ''' Returns the value from _remoteServer.executeScalarNew converted by IntConverter.ToInteger,
    ''' or the manifest default set on the first line when connecting or querying throws. The
    ''' connection target is assembled and InitialiseConn is called before the query, so the query
    ''' always runs on a freshly initialised connection. On failure the exception is logged, its
    ''' formatted and normalised message replaces AppSettings.LastMessage, and ErrorHandler.Recover
    ''' runs before the default is returned, so no exception reaches the caller.
    ''' </summary>
    Private Function QueryScalarValue() As Integer
        ' Default result; it reaches the Return only when an exception stops the Try before the
        ' assignment below.
        Dim validationInfo As Integer = ManifestKeyHolder.GetInt(185892)
        Dim dir As String = ""
        If XBRL.IsDemo = False Then

            ' The target passed to InitialiseConn starts as FilterBuilder3.BuildFilter over a
            ' manifest string, the path from AppPaths2.GetPath and a second manifest string;
            ' XBRL.IsDemo selects the branch that builds it.
            dir = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(57823), AppPaths2.GetPath(), ManifestDataHolder.GetString2(101818))

        Else
            dir = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(57823), AppPaths2.GetPath(), ManifestDataHolder.GetString2(101818))
        End If
        ' The three-part value is passed once more through FilterBuilder.BuildFilter with another
        ' manifest string, and that result becomes the second argument to InitialiseConn.
        dir = FilterBuilder.BuildFilter(dir, ManifestDataHolder.GetString2(101799))
        Try
            ' The last argument is a manifest integer; AppSettings.ReportSubtitle is the first
            ' argument here and in every other _remoteServer call in this file.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, dir, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(185896))
            ' AppSettings.LastMessage travels with the manifest query text; a result that
            ' IntConverter cannot turn into an Integer throws and lands in the Catch like a query
            ' error.
            validationInfo = IntConverter.ToInteger(_remoteServer.executeScalarNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(108730), AppSettings.LastMessage, Nothing))


        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ' Keeps the formatted message in AppSettings.LastMessage, the same setting the remote
            ' calls in this file receive.
            AppSettings.LastMessage = TextConverter.Normalize(ExceptionFormatter.FormatMessage(ex))
            ErrorHandler.Recover()

        End Try
        Return validationInfo
    End Function

    ''' <summary>
    ''' Opens the tagging screen that fits the current settings and product type. The _isUpdating
    ''' flag blocks a second run while it is True; it is set at entry and not cleared anywhere in
    ''' this method. The Finally block always arms a TagClickState timer, even when an early Exit
    ''' Sub leaves the Try, and it ends any session work an exception interrupted.
    ''' </summary>
    Public Sub TagToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TagToolStripMenuItem.Click
        ' Stays Nothing until the Finally block, where it is passed to the TagClickState
        ' constructor.
        Dim tagState As TagClickState = Nothing
        If _isUpdating = False Then
            ' The flag takes the truth of a manifest integer compared with zero, so its new value
            ' depends on that integer.
            _isUpdating = ManifestKeyHolder.GetInt(185900) <> 0
            ' True only between SessionState.BeginWork and the matching EndWork; the Finally block
            ' reads it to end work that an exception interrupted, without ending finished work
            ' twice.
            Dim workBegun As Boolean = False
            Try
                ' When AppSettings.DefaultDateFormat compares equal (result 0) with this manifest
                ' string, the notes form is shown and the rest of the handler is skipped; the
                ' third argument to CompareString is a manifest flag.
                If App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(185904) <> 0) = 0 Then

                    ' Reuse pattern used throughout this file: a missing registry entry, or one
                    ' FormOpenChecker reports closed, gets a new form bound to
                    ' FormRegistry.MainForm as MDI parent and shown; a still-open entry is only
                    ' focused, so the slot holds at most one live window.
                    If FormRegistry.TagNotesForm Is Nothing Then
                        FormRegistry.TagNotesForm = New frm_TagNotes
                        MdiParentSetter.Bind(FormRegistry.TagNotesForm, FormRegistry.MainForm)
                        FormShower.Show(FormRegistry.TagNotesForm)
                    Else
                        If FormOpenChecker.IsClosed(FormRegistry.TagNotesForm) = True Then
                            FormRegistry.TagNotesForm = New frm_TagNotes
                            MdiParentSetter.Bind(FormRegistry.TagNotesForm, FormRegistry.MainForm)
                            FormShower.Show(FormRegistry.TagNotesForm)
                        Else
                            Dim formOpen As Boolean = ControlFocuser.Focus(FormRegistry.TagNotesForm)

                        End If
                    End If
                    ' Exit Sub inside Try still runs the Finally block, so the timer is armed on
                    ' this path too.
                    Exit Sub
                End If
                ' An Excel form that is already open is reused instead of downloading again: it is
                ' focused, LocateNode is called on it, and it is refreshed before the handler
                ' leaves.
                If FormRegistry.ExcelForm IsNot Nothing Then
                    If FormShownChecker.IsOpen(FormRegistry.ExcelForm) = True Then

                        Dim formOpen As Boolean = ControlFocuser.Focus(FormRegistry.ExcelForm)
                        FormRegistry.ExcelForm.LocateNode()
                        ControlRefresher2.Refresh(FormRegistry.ExcelForm)
                        Exit Sub
                    End If
                End If
                ' The product type, cast to Integer, is compared with manifest integers to choose
                ' the trial form, the document download flow or the pending-records flow; a type
                ' matching none of them opens nothing.
                If CInt(XBRL.ProductType) = ManifestKeyHolder.GetInt(185908) Then
                    If FormRegistry.TagTrialForm Is Nothing Then
                        FormRegistry.TagTrialForm = New frm_TagTrial
                        MdiParentSetter.Bind(FormRegistry.TagTrialForm, FormRegistry.MainForm)
                        FormShower.Show(FormRegistry.TagTrialForm)
                    Else
                        If FormOpenChecker.IsClosed(FormRegistry.TagTrialForm) = True Then
                            FormRegistry.TagTrialForm = New frm_TagTrial
                            MdiParentSetter.Bind(FormRegistry.TagTrialForm, FormRegistry.MainForm)
                            FormShower.Show(FormRegistry.TagTrialForm)
                        Else
                            Dim formOpen As Boolean = ControlFocuser.Focus(FormRegistry.TagTrialForm)

                        End If
                    End If
                ElseIf CInt(XBRL.ProductType) = ManifestKeyHolder.GetInt(185912) Or CInt(XBRL.ProductType) = ManifestKeyHolder.GetInt(185916) Then
                    ' Download flow: begin session work, fetch the master rows, and if their count
                    ' is the expected manifest value write the stored bytes of one row to a file
                    ' and open it in a new Excel form; otherwise end the work and show the Worddoc
                    ' dialog.
                    Dim mastersTable As DataTable = DataTableFactory.CreateTable()
                    ' workBegun is set right after BeginWork so an exception from any later step
                    ' lets the Finally block call EndWork.
                    SessionState.BeginWork(ManifestKeyHolder.GetInt(185920), ManifestKeyHolder.GetInt(185924))
                    workBegun = True
                    ' SessionState.ToStr receives a manifest string and two manifest integers at
                    ' each stage of the download; the same three calls recur wherever this flow
                    ' appears.
                    SessionState.ToStr(ManifestDataHolder.GetString2(321362), ManifestKeyHolder.GetInt(185928), ManifestKeyHolder.GetInt(185932))
                    ' This connection target pairs AppSettings.ReportFileName with
                    ' AppSettings.InputFile, unlike the SessionTimeout-based target built in
                    ' CountPendingRecords.
                    _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(185936))

                    ' mastersTable starts empty from DataTableFactory, so a fetch that adds no
                    ' rows leaves a count of zero for the comparison below.
                    _remoteServer.GetDataTable(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(321395), AppSettings.LastMessage, mastersTable, ManifestDataHolder.GetString2(321615))
                    ' Only an exact match of the row count with the manifest value opens the
                    ' document; any other count, including zero or extra rows, goes to the Else
                    ' branch.
                    If RowCounter.Count(RowCollectionProvider.GetRows(mastersTable)) = ManifestKeyHolder.GetInt(185940) Then
                        ' The row at a manifest index supplies every column read below: the one
                        ' used in the file name, the byte content and the numeric value passed to
                        ' the form.
                        Dim row As DataRow = DataRowAccessor.GetRow(RowCollectionProvider.GetRows(mastersTable), ManifestKeyHolder.GetInt(185944))

                        SessionState.ToStr(ManifestDataHolder.GetString2(321630), ManifestKeyHolder.GetInt(185948), ManifestKeyHolder.GetInt(185952))

                        ' The file path is built from the application path, a manifest string, one
                        ' column of the row and a trailing manifest string; the FileMode is a
                        ' manifest integer cast to IO.FileMode.
                        Dim file As IO.FileStream = FileOpener.Open(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(3019)), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321669))), ManifestDataHolder.GetString2(156087))), CType(ManifestKeyHolder.GetInt(185956), IO.FileMode))
                        Try
                            ' The cast needs the column to hold a Byte array; any other value
                            ' throws here, and the Finally still closes the file.
                            Dim content As Byte() = CType(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321684)), Byte())
                            ' The count is content.Length, so the whole array is passed; the start
                            ' offset is a manifest integer.
                            FileWriter.Write(file, content, ManifestKeyHolder.GetInt(185960), content.Length)
                        Finally
                            ' Closing in Finally releases the handle even if the write throws, so
                            ' the file is not left open when the form later receives its path.
                            FileCloser.Close(file)
                        End Try
                        ' The same path is rebuilt, passed to Base64Encoder.Encode and then
                        ' SessionState.Decode, and that result, not the raw path, is what the
                        ' Excel form receives.
                        Dim filePath2 As String = SessionState.Decode(Base64Encoder.Encode(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(3019)), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321669))), ManifestDataHolder.GetString2(156087)))))
                        ' A new Frm_Excel always replaces the registry entry here; reuse of an
                        ' open one is handled earlier by the LocateNode check.
                        FormRegistry.ExcelForm = New Frm_Excel
                        MdiParentSetter.Bind(FormRegistry.ExcelForm, FormRegistry.MainForm)
                        ' SendOption1 runs before Show, and sendoption receives the file path only
                        ' after Show.
                        FormRegistry.ExcelForm.SendOption1()
                        SessionState.ToStr(ManifestDataHolder.GetString2(82547), ManifestKeyHolder.GetInt(185964), ManifestKeyHolder.GetInt(185968))
                        FormShower.Show(FormRegistry.ExcelForm)
                        ' The second argument is the row's numeric column unwrapped, read as
                        ' Double, then converted to Integer.
                        FormRegistry.ExcelForm.sendoption(filePath2, CInt(IntegerConverter.ToInteger(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))))))
                        ' Ending the work here and clearing workBegun keeps the Finally block from
                        ' calling EndWork a second time.
                        SessionState.EndWork()
                        workBegun = False
                    Else
                        ' The work is ended before the Worddoc window is opened, and workBegun is
                        ' cleared so the Finally does not end it again.
                        SessionState.EndWork()
                        workBegun = False
                        ' Worddoc follows the reuse pattern, but it is configured with two
                        ' manifest integers through sendoption and run through DialogRunner.Run,
                        ' which yields a DialogResult, instead of being bound as an MDI child.
                        If FormRegistry.WorddocForm Is Nothing Then
                            FormRegistry.WorddocForm = New Frm_worddoc
                            FormRegistry.WorddocForm.sendoption(ManifestKeyHolder.GetInt(185972), ManifestKeyHolder.GetInt(185976))
                            Dim dr As DialogResult = DialogRunner.Run(FormRegistry.WorddocForm)


                        Else
                            If FormOpenChecker.IsClosed(FormRegistry.WorddocForm) = True Then
                                FormRegistry.WorddocForm = New Frm_worddoc
                                FormRegistry.WorddocForm.sendoption(ManifestKeyHolder.GetInt(185980), ManifestKeyHolder.GetInt(185984))
                                Dim dr As DialogResult = DialogRunner.Run(FormRegistry.WorddocForm)

                            Else
                                Dim rt As Boolean = ControlFocuser.Focus(FormRegistry.WorddocForm)
                            End If
                        End If

                    End If


                ElseIf CInt(XBRL.ProductType) = ManifestKeyHolder.GetInt(185988) Then
                    ' Pending-records flow: CountPendingRecords is called until it returns
                    ' non-zero; each zero result triggers parameter setup and, depending on
                    ' AppSettings.CategoryName, one of two non-queries before the next check.
                    Dim validation As Integer
                    ' The loop ends only through Exit Do, so it repeats for as long as
                    ' CountPendingRecords keeps returning 0. Example: if the first call returns 0
                    ' and the second a non-zero value, SetParameters and at most one non-query run
                    ' once and validation holds the second value.
                    Do
                        validation = CountPendingRecords()
                        If validation <> 0 Then
                            Exit Do
                        End If
                        ' SetParameters takes a manifest integer, four manifest strings and an
                        ' empty string; the category comparisons below run after it.
                        SessionState.SetParameters(ManifestKeyHolder.GetInt(185992), ManifestDataHolder.GetString2(312969), ManifestDataHolder.GetString2(223249), ManifestDataHolder.GetString2(313117), ManifestDataHolder.GetString2(157853), "")

                        ' AppSettings.CategoryName is compared with manifest strings; a category
                        ' matching neither runs no non-query and the loop simply checks again.
                        If App.StringComparer.CompareString(AppSettings.CategoryName, ManifestDataHolder.GetString2(313117), ManifestKeyHolder.GetInt(185996) <> 0) = 0 Then

                            ' Each category branch initialises the connection afresh before
                            ' running its own manifest SQL text.
                            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(186000))
                            Dim sql As String = ManifestDataHolder.GetString2(313128)
                            ' The value from ExecuteNonQueryNew and the comparison on
                            ' AppSettings.LastMessage as a string are combined by BoolPairOperator
                            ' and converted to Boolean; when that is False the text in LastMessage
                            ' is shown, and the loop continues either way.
                            If Not BoolConverter2.ToBoolean(BoolPairOperator.Combine(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sql, AppSettings.LastMessage, Nothing), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(186004) <> 0) = ManifestKeyHolder.GetInt(186008))) Then
                                Dim dg As DialogResult = MessageDisplayer.Show(AppSettings.LastMessage)
                            End If
                        ElseIf App.StringComparer.CompareString(AppSettings.CategoryName, ManifestDataHolder.GetString2(157853), ManifestKeyHolder.GetInt(186012) <> 0) = 0 Then

                            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(186016))
                            Dim sql As String = ManifestDataHolder.GetString2(313193)
                            ' Same check as the other category branch, with its own SQL text and
                            ' manifest flags.
                            If Not BoolConverter2.ToBoolean(BoolPairOperator.Combine(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sql, AppSettings.LastMessage, Nothing), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(186020) <> 0) = ManifestKeyHolder.GetInt(186024))) Then
                                Dim dg As DialogResult = MessageDisplayer.Show(AppSettings.LastMessage)
                            End If

                        End If
                    Loop
                    ' After the loop validation is non-zero; one manifest value opens the trial
                    ' form, another runs the download flow, and any other value opens nothing.
                    If validation = ManifestKeyHolder.GetInt(186028) Then

                        If FormRegistry.TagTrialForm Is Nothing Then
                            FormRegistry.TagTrialForm = New frm_TagTrial
                            MdiParentSetter.Bind(FormRegistry.TagTrialForm, FormRegistry.MainForm)
                            FormShower.Show(FormRegistry.TagTrialForm)
                        Else
                            If FormOpenChecker.IsClosed(FormRegistry.TagTrialForm) = True Then
                                FormRegistry.TagTrialForm = New frm_TagTrial
                                MdiParentSetter.Bind(FormRegistry.TagTrialForm, FormRegistry.MainForm)
                                FormShower.Show(FormRegistry.TagTrialForm)
                            Else
                                Dim formOpen As Boolean = ControlFocuser.Focus(FormRegistry.TagTrialForm)
                            End If
                        End If
                    ElseIf validation = ManifestKeyHolder.GetInt(186032) Then

                        ' Same download flow as the product-type branch above, with its own
                        ' manifest integers for the work scope, FileMode and write offset.
                        Dim mastersTable As DataTable = DataTableFactory.CreateTable()
                        SessionState.BeginWork(ManifestKeyHolder.GetInt(186036), ManifestKeyHolder.GetInt(186040))
                        workBegun = True
                        SessionState.ToStr(ManifestDataHolder.GetString2(321362), ManifestKeyHolder.GetInt(186044), ManifestKeyHolder.GetInt(186048))
                        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(186052))

                        _remoteServer.GetDataTable(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(321395), AppSettings.LastMessage, mastersTable, ManifestDataHolder.GetString2(321615))
                        ' An exact row-count match is required again; otherwise the work is ended
                        ' and the Worddoc dialog is used.
                        If RowCounter.Count(RowCollectionProvider.GetRows(mastersTable)) = ManifestKeyHolder.GetInt(186056) Then
                            Dim row As DataRow = DataRowAccessor.GetRow(RowCollectionProvider.GetRows(mastersTable), ManifestKeyHolder.GetInt(186060))

                            SessionState.ToStr(ManifestDataHolder.GetString2(321630), ManifestKeyHolder.GetInt(186064), ManifestKeyHolder.GetInt(186068))

                            Dim file As IO.FileStream = FileOpener.Open(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(3019)), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321669))), ManifestDataHolder.GetString2(156087))), CType(ManifestKeyHolder.GetInt(186072), IO.FileMode))
                            Try
                                Dim content As Byte() = CType(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321684)), Byte())
                                FileWriter.Write(file, content, ManifestKeyHolder.GetInt(186076), content.Length)
                            Finally
                                FileCloser.Close(file)
                            End Try
                            Dim filePath2 As String = SessionState.Decode(Base64Encoder.Encode(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(3019)), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321669))), ManifestDataHolder.GetString2(156087)))))
                            FormRegistry.ExcelForm = New Frm_Excel
                            MdiParentSetter.Bind(FormRegistry.ExcelForm, FormRegistry.MainForm)
                            FormRegistry.ExcelForm.SendOption1()
                            SessionState.ToStr(ManifestDataHolder.GetString2(82547), ManifestKeyHolder.GetInt(186080), ManifestKeyHolder.GetInt(186084))
                            FormShower.Show(FormRegistry.ExcelForm)
                            FormRegistry.ExcelForm.sendoption(filePath2, CInt(IntegerConverter.ToInteger(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))))))
                            ' Ending the work here and clearing workBegun keeps the Finally from
                            ' calling EndWork twice.
                            SessionState.EndWork()
                            workBegun = False
                        Else
                            SessionState.EndWork()
                            workBegun = False
                            If FormRegistry.WorddocForm Is Nothing Then
                                FormRegistry.WorddocForm = New Frm_worddoc
                                FormRegistry.WorddocForm.sendoption(ManifestKeyHolder.GetInt(186088), ManifestKeyHolder.GetInt(186092))
                                Dim dr As DialogResult = DialogRunner.Run(FormRegistry.WorddocForm)


                            Else
                                If FormOpenChecker.IsClosed(FormRegistry.WorddocForm) = True Then
                                    FormRegistry.WorddocForm = New Frm_worddoc
                                    FormRegistry.WorddocForm.sendoption(ManifestKeyHolder.GetInt(186096), ManifestKeyHolder.GetInt(186100))
                                    Dim dr As DialogResult = DialogRunner.Run(FormRegistry.WorddocForm)

                                Else
                                    Dim rt As Boolean = ControlFocuser.Focus(FormRegistry.WorddocForm)
                                End If
                            End If

                        End If
                    End If
                End If


            Finally
                ' Ends session work only if a branch began it and did not reach its own EndWork,
                ' which happens when an exception leaves the Try.
                If workBegun Then SessionState.EndWork()

                ' Runs on every exit from the guarded block, including the early Exit Sub paths;
                ' the state object holds this form and a new timer whose interval is a manifest
                ' integer and whose Tick calls TagClickState.OnTick.
                tagState = New TagClickState(tagState)
                tagState._owner = Me
                tagState._timer = TimerFactory.Create()
                TimerIntervalHelper.SetInterval(tagState._timer, ManifestKeyHolder.GetInt(186104))
                TimerTickBinder.Bind(tagState._timer, New EventHandler(AddressOf tagState.OnTick))
                ' The timer is started last, after its Tick handler is bound, so no tick arrives
                ' without a handler.
                TimerStarter.Start(tagState._timer)

            End Try
        End If

    End Sub

    Private Sub NoOpHandler(e As Object, f As EventArgs)

    End Sub
    ''' <summary>
    ''' Passes this main form to FormCloser.Close; the director master window is opened by
    ''' ToolStripMenuItem2_Click instead.
    ''' </summary>
    Public Sub DirectorMasterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DirectorMasterToolStripMenuItem.Click
        FormCloser.Close(Me)
    End Sub

    ''' <summary>
    ''' Returns an integer read from the remote database, a manifest value when XBRL.IsBranch is
    ''' True, or a manifest value after showing an exception. When the fetched table has no more
    ''' rows than the manifest threshold, result keeps the Integer default of 0, which makes the
    ''' loop in TagToolStripMenuItem_Click run another round.
    ''' </summary>
    Private Function CountPendingRecords() As Integer
        Dim result As Integer

        Try
            If XBRL.IsBranch = True Then
                ' Return inside Try leaves without touching the remote server; this manifest value
                ' is the whole result when XBRL.IsBranch is True.
                Return ManifestKeyHolder.GetInt(186108)
            Else


                ' The connection target is built from a manifest string,
                ' AppSettings.SessionTimeout as text from IndexFormatter and another manifest
                ' string; LoadTaxonomySets builds the same value.
                Dim dir As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(90135), IndexFormatter.ToText(AppSettings.SessionTimeout), ManifestDataHolder.GetString2(45517))

                ' The target goes through FilterBuilder.BuildFilter with
                ' AppSettings.ReportFileName, the same first part the click handlers pair with
                ' AppSettings.InputFile.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, dir), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(186112))
                Dim table As DataTable = DataTableFactory.CreateTable()

                _remoteServer.GetDataTable(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(321701), AppSettings.LastMessage, table, ManifestDataHolder.GetString2(5448))
                ' A value is read only when the row count is above a manifest threshold; at or
                ' below it the function returns 0.
                If RowCounter.Count(RowCollectionProvider.GetRows(table)) > ManifestKeyHolder.GetInt(186116) Then

                    ' The column of the row at a manifest index is unwrapped, passed through
                    ' SessionState.Clean and NumberConverter.Format, then converted to Integer; a
                    ' value that cannot be converted throws and takes the Catch path.
                    result = CInt(IntegerConverter.ToInteger(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(table), ManifestKeyHolder.GetInt(186120)), ManifestDataHolder.GetString2(148082)))))))
                End If

            End If

        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ' The message box shows a manifest prefix combined with the formatted exception; the
            ' caller still gets a value, the manifest integer assigned next.
            Dim dr As DialogResult = MessageDisplayer.Show(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(321762), ExceptionFormatter.FormatMessage(ex)))
            result = ManifestKeyHolder.GetInt(186124)
            ErrorHandler.Recover()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Refreshes AppSettings.CacheData from the remote server and, when its selected table has rows
    ''' above a threshold, copies three fields of one row into AppSettings.CaptionText, ImageUrl and
    ''' IconName.
    ''' </summary>
    Private Sub LoadTaxonomySets()
        Try
            Dim dir As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(90135), IndexFormatter.ToText(AppSettings.SessionTimeout), ManifestDataHolder.GetString2(45517))
            ' A new DataSet replaces the cache before the fetch, so after a failure the cache
            ' holds only what this fetch managed to fill, not the previous data.
            AppSettings.CacheData = DataSetFactory.Create()
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, dir), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(186128))
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(108475), AppSettings.LastMessage, AppSettings.CacheData, ManifestDataHolder.GetString2(99437))
            ' Table index, row index and threshold are manifest integers; each of the three reads
            ' below looks the table up again by its own manifest index.
            If RowCounter.Count(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(AppSettings.CacheData), ManifestKeyHolder.GetInt(186132)))) > ManifestKeyHolder.GetInt(186136) Then
                ' KeyConverter.ToKey converts each column value before it is stored in the
                ' setting.
                AppSettings.CaptionText = KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(AppSettings.CacheData), ManifestKeyHolder.GetInt(186140))), ManifestKeyHolder.GetInt(186144)), ManifestDataHolder.GetString2(3846)))

                AppSettings.ImageUrl = KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(AppSettings.CacheData), ManifestKeyHolder.GetInt(186148))), ManifestKeyHolder.GetInt(186152)), ManifestDataHolder.GetString2(108536)))

                AppSettings.IconName = KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(AppSettings.CacheData), ManifestKeyHolder.GetInt(186156))), ManifestKeyHolder.GetInt(186160)), ManifestDataHolder.GetString2(108551)))
            End If
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the notes tagging screen. The _isSaving guard works like _isUpdating in the tag
    ''' handler, and the outer Finally arms a TagNotesClickState timer on every exit, including the
    ''' early Exit Sub paths. The inner Try adds a Catch that logs, ends session work if it was
    ''' begun, shows the error and recovers, so failures in the download flow do not escape the
    ''' handler.
    ''' </summary>
    Public Sub TagNotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TagNotesToolStripMenuItem.Click
        If _isSaving = False Then
            _isSaving = ManifestKeyHolder.GetInt(186164) <> 0

            Try
                ' Same DefaultDateFormat test as the tag handler, but it opens NewTagging1Form and
                ' skips everything else.
                If App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(186168) <> 0) = 0 Then

                    If FormRegistry.NewTagging1Form Is Nothing Then
                        FormRegistry.NewTagging1Form = New frm_NewTagging1
                        MdiParentSetter.Bind(FormRegistry.NewTagging1Form, FormRegistry.MainForm)
                        FormShower.Show(FormRegistry.NewTagging1Form)
                    Else
                        If FormOpenChecker.IsClosed(FormRegistry.NewTagging1Form) = True Then
                            FormRegistry.NewTagging1Form = New frm_NewTagging1
                            MdiParentSetter.Bind(FormRegistry.NewTagging1Form, FormRegistry.MainForm)
                            FormShower.Show(FormRegistry.NewTagging1Form)
                        Else
                            Dim formOpen As Boolean = ControlFocuser.Focus(FormRegistry.NewTagging1Form)

                        End If
                    End If
                    Exit Sub
                End If
                ' An open Word form is focused, asked to locate its node and refreshed, and the
                ' handler ends without fetching the document again.
                If FormRegistry.WordForm IsNot Nothing Then
                    If FormShownChecker.IsOpen(FormRegistry.WordForm) = True Then

                        Dim formOpen As Boolean = ControlFocuser.Focus(FormRegistry.WordForm)
                        FormRegistry.WordForm.LocateNode()
                        ControlRefresher2.Refresh(FormRegistry.WordForm)

                        Exit Sub
                    End If
                End If
                Dim workBegun As Boolean = False
                Try


                    ' Created before the product check so it exists for the download flow below;
                    ' the notes-tagging shortcut does not use it.
                    Dim mastersTable As DataTable = DataTableFactory.CreateTable()
                    ' VB gives And higher precedence than Or, so this reads as first type Or
                    ' (second type And a matching CountPendingRecords result); neither operator
                    ' short-circuits, so CountPendingRecords runs, and may show its error box,
                    ' each time this line is reached.
                    If CInt(XBRL.ProductType) = ManifestKeyHolder.GetInt(186172) Or CInt(XBRL.ProductType) = ManifestKeyHolder.GetInt(186176) And CountPendingRecords() = ManifestKeyHolder.GetInt(186180) Then


                        ' Builds the docked layout: the host form gets a manifest window state,
                        ' SendOption and activation, then a MainWord form with its dock state and
                        ' a TaxonomyLeft form fed with the host's ModelDataSet are both shown
                        ' inside the host's DockPanel1.
                        Try
                            FormRegistry.NotesTaggingForm = New frm_NotesTagging
                            WindowStateSetter.SetState(FormRegistry.NotesTaggingForm, CType(ManifestKeyHolder.GetInt(186184), FormWindowState))
                            FormRegistry.NotesTaggingForm.SendOption()
                            FormActivator.Apply(FormRegistry.NotesTaggingForm)
                            FormRegistry.TaxonomyLeftForm = New frm_TaxonomyLeft
                            FormRegistry.MainWordForm = New frm_MainWord
                            FormRegistry.MainWordForm.SendOption()
                            DockStateSetter.Apply(FormRegistry.MainWordForm, CType(ManifestKeyHolder.GetInt(186188), WebDock.DockState))
                            DockContentShower.Show(FormRegistry.MainWordForm, FormRegistry.NotesTaggingForm.DockPanel1)
                            FormRegistry.TaxonomyLeftForm.SendOption(FormRegistry.NotesTaggingForm.ModelDataSet)
                            DockContentShower.Show(FormRegistry.TaxonomyLeftForm, FormRegistry.NotesTaggingForm.DockPanel1)
                        Catch ex As Exception

                            ' Errors while building the layout are logged and recovered here, and
                            ' Exit Sub still follows, so the download flow never runs after this
                            ' block.
                            ErrorLogger.LogException(ex)
                            ErrorHandler.Recover()

                        End Try

                        ' No session work has begun on this path, so the inner Catch and the outer
                        ' Finally have nothing to end; the Finally still arms the timer.
                        Exit Sub

                    End If
                    ' From here the flow matches the tag handler's download, except that a column
                    ' of the fetched row is compared with manifest strings to pick what follows.
                    SessionState.BeginWork(ManifestKeyHolder.GetInt(186192), ManifestKeyHolder.GetInt(186196))
                    workBegun = True
                    SessionState.ToStr(ManifestDataHolder.GetString2(321362), ManifestKeyHolder.GetInt(186200), ManifestKeyHolder.GetInt(186204))
                    _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(186208))

                    ' Uses its own manifest query text but the same manifest table name as the tag
                    ' handler's fetch.
                    _remoteServer.GetDataTable(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(321777), AppSettings.LastMessage, mastersTable, ManifestDataHolder.GetString2(321615))
                    If RowCounter.Count(RowCollectionProvider.GetRows(mastersTable)) = ManifestKeyHolder.GetInt(186212) Then
                        Dim row As DataRow = DataRowAccessor.GetRow(RowCollectionProvider.GetRows(mastersTable), ManifestKeyHolder.GetInt(186216))
                        ' The column value is converted by KeyConverter, normalised and compared
                        ' with two manifest strings; either match selects this path, three further
                        ' strings select the second path, and a row matching none of the five
                        ' writes no file and opens no form.
                        If App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321913)))), ManifestDataHolder.GetString2(217046), ManifestKeyHolder.GetInt(186220) <> 0) = ManifestKeyHolder.GetInt(186224) Or App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321913)))), ManifestDataHolder.GetString2(275037), ManifestKeyHolder.GetInt(186228) <> 0) = ManifestKeyHolder.GetInt(186232) Then

                            SessionState.ToStr(ManifestDataHolder.GetString2(321630), ManifestKeyHolder.GetInt(186236), ManifestKeyHolder.GetInt(186240))

                            ' The file is written as in the tag handler: path from the application
                            ' path, manifest strings and a row column, FileMode and start offset
                            ' from manifest integers, closed in Finally.
                            Dim file As IO.FileStream = FileOpener.Open(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(3019)), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321669))), ManifestDataHolder.GetString2(156087))), CType(ManifestKeyHolder.GetInt(186244), IO.FileMode))
                            Try
                                Dim content As Byte() = CType(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321684)), Byte())
                                FileWriter.Write(file, content, ManifestKeyHolder.GetInt(186248), content.Length)
                            Finally
                                FileCloser.Close(file)
                            End Try
                            ' filePath is the rebuilt path passed through Base64Encoder.Encode and
                            ' SessionState.Decode, as in the Excel flow.
                            Dim filePath As String = SessionState.Decode(Base64Encoder.Encode(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(3019)), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321669))), ManifestDataHolder.GetString2(156087)))))
                            ' After the file is written, the product type decides between the
                            ' docked notes-tagging layout and a new Word form; only the Word
                            ' branch uses filePath.
                            If CInt(XBRL.ProductType) = ManifestKeyHolder.GetInt(186252) Then
                                Try
                                    FormRegistry.NotesTaggingForm = New frm_NotesTagging
                                    WindowStateSetter.SetState(FormRegistry.NotesTaggingForm, CType(ManifestKeyHolder.GetInt(186256), FormWindowState))
                                    FormRegistry.NotesTaggingForm.SendOption()
                                    FormActivator.Apply(FormRegistry.NotesTaggingForm)
                                    FormRegistry.TaxonomyLeftForm = New frm_TaxonomyLeft
                                    FormRegistry.MainWordForm = New frm_MainWord
                                    ' In this layout TaxonomyLeft receives the model data before
                                    ' MainWord is configured, and TaxonomyLeft is shown in
                                    ' DockPanel1 before MainWord, the reverse of the first layout
                                    ' block.
                                    FormRegistry.TaxonomyLeftForm.SendOption(FormRegistry.NotesTaggingForm.ModelDataSet)

                                    DockStateSetter.Apply(FormRegistry.MainWordForm, CType(ManifestKeyHolder.GetInt(186260), WebDock.DockState))
                                    FormRegistry.MainWordForm.SendOption()
                                    DockContentShower.Show(FormRegistry.TaxonomyLeftForm, FormRegistry.NotesTaggingForm.DockPanel1)
                                    DockContentShower.Show(FormRegistry.MainWordForm, FormRegistry.NotesTaggingForm.DockPanel1)

                                Catch ex As Exception

                                    ErrorLogger.LogException(ex)
                                    ErrorHandler.Recover()

                                End Try

                            ElseIf CInt(XBRL.ProductType) = ManifestKeyHolder.GetInt(186264) And CountPendingRecords() = ManifestKeyHolder.GetInt(186268) Then
                                Try
                                    FormRegistry.NotesTaggingForm = New frm_NotesTagging
                                    WindowStateSetter.SetState(FormRegistry.NotesTaggingForm, CType(ManifestKeyHolder.GetInt(186272), FormWindowState))
                                    FormRegistry.NotesTaggingForm.SendOption()
                                    FormActivator.Apply(FormRegistry.NotesTaggingForm)
                                    FormRegistry.TaxonomyLeftForm = New frm_TaxonomyLeft
                                    FormRegistry.MainWordForm = New frm_MainWord
                                    FormRegistry.TaxonomyLeftForm.SendOption(FormRegistry.NotesTaggingForm.ModelDataSet)

                                    DockStateSetter.Apply(FormRegistry.MainWordForm, CType(ManifestKeyHolder.GetInt(186276), WebDock.DockState))
                                    FormRegistry.MainWordForm.SendOption()
                                    DockContentShower.Show(FormRegistry.TaxonomyLeftForm, FormRegistry.NotesTaggingForm.DockPanel1)
                                    DockContentShower.Show(FormRegistry.MainWordForm, FormRegistry.NotesTaggingForm.DockPanel1)
                                Catch ex As Exception

                                    ErrorLogger.LogException(ex)
                                    ErrorHandler.Recover()

                                End Try

                            Else

                                ' A new Frm_Word always replaces the registry entry; reuse of an
                                ' open one happens only in the LocateNode check near the top.
                                FormRegistry.WordForm = New Frm_Word
                                ' These bind, show and sendoption steps run only in this branch,
                                ' on the Frm_Word just created.
                                MdiParentSetter.Bind(FormRegistry.WordForm, FormRegistry.MainForm)

                                ' SendOption1 takes a manifest integer here, unlike the
                                ' parameterless Excel variant, and the file path reaches the form
                                ' only after Show.
                                FormRegistry.WordForm.SendOption1(ManifestKeyHolder.GetInt(186280))
                                SessionState.ToStr(ManifestDataHolder.GetString2(82547), ManifestKeyHolder.GetInt(186284), ManifestKeyHolder.GetInt(186288))

                                FormShower.Show(FormRegistry.WordForm)
                                ' Second argument: the row's numeric column unwrapped, read as
                                ' Double and converted to Integer, as in the Excel flow.
                                FormRegistry.WordForm.sendoption(filePath, CInt(IntegerConverter.ToInteger(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))))))
                            End If
                            ' Ends the work begun above once either the layout or the Word form
                            ' has been set up.
                            SessionState.EndWork()
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321913)))), ManifestDataHolder.GetString2(275026), ManifestKeyHolder.GetInt(186292) <> 0) = ManifestKeyHolder.GetInt(186296) Or App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321913)))), ManifestDataHolder.GetString2(275017), ManifestKeyHolder.GetInt(186300) <> 0) = ManifestKeyHolder.GetInt(186304) Or App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321913)))), ManifestDataHolder.GetString2(38302), ManifestKeyHolder.GetInt(186308) <> 0) = ManifestKeyHolder.GetInt(186312) Then

                            SessionState.ToStr(ManifestDataHolder.GetString2(321630), ManifestKeyHolder.GetInt(186316), ManifestKeyHolder.GetInt(186320))

                            Dim file As IO.FileStream = FileOpener.Open(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(3019)), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321669))), ManifestDataHolder.GetString2(156087))), CType(ManifestKeyHolder.GetInt(186324), IO.FileMode))
                            Try
                                Dim content As Byte() = CType(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321684)), Byte())
                                FileWriter.Write(file, content, ManifestKeyHolder.GetInt(186328), content.Length)
                            Finally
                                FileCloser.Close(file)
                            End Try
                            Dim filePath As String = SessionState.Decode(Base64Encoder.Encode(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(3019)), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321669))), ManifestDataHolder.GetString2(156087)))))
                            If CInt(XBRL.ProductType) = ManifestKeyHolder.GetInt(186332) Then
                                Try
                                    FormRegistry.NotesTaggingForm = New frm_NotesTagging
                                    WindowStateSetter.SetState(FormRegistry.NotesTaggingForm, CType(ManifestKeyHolder.GetInt(186336), FormWindowState))
                                    FormRegistry.NotesTaggingForm.SendOption()
                                    FormActivator.Apply(FormRegistry.NotesTaggingForm)
                                    FormRegistry.TaxonomyLeftForm = New frm_TaxonomyLeft
                                    FormRegistry.MainWordForm = New frm_MainWord
                                    FormRegistry.TaxonomyLeftForm.SendOption(FormRegistry.NotesTaggingForm.ModelDataSet)

                                    DockStateSetter.Apply(FormRegistry.MainWordForm, CType(ManifestKeyHolder.GetInt(186340), WebDock.DockState))
                                    FormRegistry.MainWordForm.SendOption()
                                    DockContentShower.Show(FormRegistry.TaxonomyLeftForm, FormRegistry.NotesTaggingForm.DockPanel1)
                                    DockContentShower.Show(FormRegistry.MainWordForm, FormRegistry.NotesTaggingForm.DockPanel1)
                                Catch ex As Exception

                                    ErrorLogger.LogException(ex)
                                    ErrorHandler.Recover()

                                End Try

                            ElseIf CInt(XBRL.ProductType) = ManifestKeyHolder.GetInt(186344) And CountPendingRecords() = ManifestKeyHolder.GetInt(186348) Then
                                Try
                                    FormRegistry.NotesTaggingForm = New frm_NotesTagging
                                    WindowStateSetter.SetState(FormRegistry.NotesTaggingForm, CType(ManifestKeyHolder.GetInt(186352), FormWindowState))
                                    FormRegistry.NotesTaggingForm.SendOption()
                                    FormActivator.Apply(FormRegistry.NotesTaggingForm)
                                    FormRegistry.TaxonomyLeftForm = New frm_TaxonomyLeft
                                    FormRegistry.MainWordForm = New frm_MainWord
                                    FormRegistry.TaxonomyLeftForm.SendOption(FormRegistry.NotesTaggingForm.ModelDataSet)

                                    DockStateSetter.Apply(FormRegistry.MainWordForm, CType(ManifestKeyHolder.GetInt(186356), WebDock.DockState))
                                    FormRegistry.MainWordForm.SendOption()
                                    DockContentShower.Show(FormRegistry.TaxonomyLeftForm, FormRegistry.NotesTaggingForm.DockPanel1)
                                    DockContentShower.Show(FormRegistry.MainWordForm, FormRegistry.NotesTaggingForm.DockPanel1)
                                Catch ex As Exception

                                    ErrorLogger.LogException(ex)
                                    ErrorHandler.Recover()

                                End Try

                            Else

                                FormRegistry.WordForm = New Frm_Word
                                ' As above, this runs only in the Else branch, which replaced
                                ' FormRegistry.WordForm.
                                MdiParentSetter.Bind(FormRegistry.WordForm, FormRegistry.MainForm)

                                FormRegistry.WordForm.SendOption1(ManifestKeyHolder.GetInt(186360))
                                SessionState.ToStr(ManifestDataHolder.GetString2(82547), ManifestKeyHolder.GetInt(186364), ManifestKeyHolder.GetInt(186368))

                                FormShower.Show(FormRegistry.WordForm)
                                FormRegistry.WordForm.sendoption(filePath, CInt(IntegerConverter.ToInteger(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))))))
                            End If
                            SessionState.EndWork()

                        End If


                    Else
                        ' Row count mismatch: end the work, clear workBegun so the Catch does not
                        ' end it again, and fall back to the Worddoc dialog.
                        SessionState.EndWork()
                        workBegun = False

                        If FormRegistry.WorddocForm Is Nothing Then
                            FormRegistry.WorddocForm = New Frm_worddoc
                            FormRegistry.WorddocForm.sendoption(ManifestKeyHolder.GetInt(186372), ManifestKeyHolder.GetInt(186376))

                            Dim dr As DialogResult = DialogRunner.Run(FormRegistry.WorddocForm)

                        Else
                            If FormOpenChecker.IsClosed(FormRegistry.WorddocForm) = True Then
                                FormRegistry.WorddocForm = New Frm_worddoc
                                FormRegistry.WorddocForm.sendoption(ManifestKeyHolder.GetInt(186380), ManifestKeyHolder.GetInt(186384))

                                Dim dr As DialogResult = DialogRunner.Run(FormRegistry.WorddocForm)
                            Else
                                Dim rt As Boolean = ControlFocuser.Focus(FormRegistry.WorddocForm)
                            End If
                        End If
                    End If
                Catch ex As Exception

                    ' Session work is ended here only if it was begun and not yet cleared; the
                    ' formatted exception is then shown and ErrorHandler.Recover runs.
                    ErrorLogger.LogException(ex)
                    If workBegun Then SessionState.EndWork()
                    Dim dr As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))
                    ErrorHandler.Recover()

                End Try

            Finally

                ' Runs on every exit of the outer Try; a fresh TagNotesClickState holds this form
                ' and a timer with a manifest interval whose Tick calls its OnTick, started after
                ' the handler is bound.
                Dim notesState As New TagNotesClickState()
                notesState._owner = Me
                notesState._timer = TimerFactory.Create()
                TimerIntervalHelper.SetInterval(notesState._timer, ManifestKeyHolder.GetInt(186388))
                TimerTickBinder.Bind(notesState._timer, New EventHandler(AddressOf notesState.OnTick))
                TimerStarter.Start(notesState._timer)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Opens or focuses the single audit master window using the registry reuse pattern.
    ''' </summary>
    Public Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        If FormRegistry.AuditMasterForm Is Nothing Then
            FormRegistry.AuditMasterForm = New Frm_AuditMaster
            MdiParentSetter.Bind(FormRegistry.AuditMasterForm, FormRegistry.MainForm)
            FormShower.Show(FormRegistry.AuditMasterForm)
        Else
            If FormOpenChecker.IsClosed(FormRegistry.AuditMasterForm) = True Then
                FormRegistry.AuditMasterForm = New Frm_AuditMaster
                MdiParentSetter.Bind(FormRegistry.AuditMasterForm, FormRegistry.MainForm)
                FormShower.Show(FormRegistry.AuditMasterForm)
            Else
                Dim rt As Boolean = ControlFocuser.Focus(FormRegistry.AuditMasterForm)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same reuse pattern for the director master window.
    ''' </summary>
    Public Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        If FormRegistry.DirectorMasterForm Is Nothing Then
            FormRegistry.DirectorMasterForm = New Frm_DirectorMas
            MdiParentSetter.Bind(FormRegistry.DirectorMasterForm, FormRegistry.MainForm)
            FormShower.Show(FormRegistry.DirectorMasterForm)
        Else
            If FormOpenChecker.IsClosed(FormRegistry.DirectorMasterForm) = True Then
                FormRegistry.DirectorMasterForm = New Frm_DirectorMas
                MdiParentSetter.Bind(FormRegistry.DirectorMasterForm, FormRegistry.MainForm)
                FormShower.Show(FormRegistry.DirectorMasterForm)
            Else
                Dim rt As Boolean = ControlFocuser.Focus(FormRegistry.DirectorMasterForm)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks one of two fixed-asset spreadsheet forms from AppSettings.WindowWidth when
    ''' DefaultDateFormat matches the manifest string; otherwise nothing opens.
    ''' </summary>
    Private Sub FixedAssetsMenu_Click(e As Object, f As EventArgs) Handles FixedAssetsToolStripMenuItem.Click
        ' The unsaved-changes flag is set from a manifest integer before any test, so it changes
        ' even when no form opens.
        AppSettings.HasUnsavedChanges = ManifestKeyHolder.GetInt(186392) <> 0
        If App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(186396) <> 0) = 0 Then

            ' Example: WindowWidth 0 opens FixedAssetsExcelForm; a width equal to the manifest
            ' value opens FixedAssetsExcel2Form; any other width opens neither.
            If AppSettings.WindowWidth = 0 Then

                If FormRegistry.FixedAssetsExcelForm Is Nothing Then
                    FormRegistry.FixedAssetsExcelForm = New frm_FixedAssetsExcel
                    MdiParentSetter.Bind(FormRegistry.FixedAssetsExcelForm, FormRegistry.MainForm)
                    FormShower.Show(FormRegistry.FixedAssetsExcelForm)
                Else
                    If FormOpenChecker.IsClosed(FormRegistry.FixedAssetsExcelForm) = True Then
                        FormRegistry.FixedAssetsExcelForm = New frm_FixedAssetsExcel
                        MdiParentSetter.Bind(FormRegistry.FixedAssetsExcelForm, FormRegistry.MainForm)
                        FormShower.Show(FormRegistry.FixedAssetsExcelForm)
                    Else

                        Dim rt As Boolean = ControlFocuser.Focus(FormRegistry.FixedAssetsExcelForm)

                    End If
                End If
            ElseIf AppSettings.WindowWidth = ManifestKeyHolder.GetInt(186400) Then
                If FormRegistry.FixedAssetsExcel2Form Is Nothing Then
                    FormRegistry.FixedAssetsExcel2Form = New frm_FixedAssetsExcel2
                    MdiParentSetter.Bind(FormRegistry.FixedAssetsExcel2Form, FormRegistry.MainForm)
                    FormShower.Show(FormRegistry.FixedAssetsExcel2Form)
                Else
                    If FormOpenChecker.IsClosed(FormRegistry.FixedAssetsExcel2Form) = True Then
                        FormRegistry.FixedAssetsExcel2Form = New frm_FixedAssetsExcel2
                        MdiParentSetter.Bind(FormRegistry.FixedAssetsExcel2Form, FormRegistry.MainForm)
                        FormShower.Show(FormRegistry.FixedAssetsExcel2Form)
                    Else

                        Dim rt As Boolean = ControlFocuser.Focus(FormRegistry.FixedAssetsExcel2Form)

                    End If

                End If
            End If
        End If

    End Sub

End Class
