' Handlers on the custom-tagging spreadsheet form fetch a stored document from the remote server,
' sheet-protection toolbar actions, a Ctrl-key save shortcut and a pending-item cleanup.
' OnDownloadTemplate runs in a fixed order: a wait dialog is shown, the remote connection is
' initialised, one table is fetched, the row's bytes are written to a local file, and a
' Frm_CstmTaggingWord held in FormRegistry.SharedObject opens that file. The protect, unprotect
' and save handlers share one worksheet password string from ManifestDataHolder, so protection
' applied by one can be lifted by the other. ProcessPendingItems consumes and then replaces the
' _pendingItems list.
Imports DevExpress.Spreadsheet
Imports System.IO
Imports App

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    Private Delegate Sub ProgressCallback()

    Public Delegate Sub DoProcess()

    ''' <summary>
    ''' Opens the stored document in the Word tagging form, or shows the Frm_worddoc dialog when the
    ''' fetch does not yield the expected row count. Only one Frm_CstmTaggingWord is kept, through
    ''' FormRegistry.SharedObject, so an already open instance is brought forward and refreshed
    ''' instead of fetching again.
    ''' </summary>
    Private Sub OnDownloadTemplate(e As Object, f As EventArgs)
        ' The reuse check sits outside the Try, so it runs before any wait dialog or server call;
        ' when it succeeds the method exits with no server traffic at all.
        If CType(FormRegistry.SharedObject, Frm_CstmTaggingWord) IsNot Nothing Then
            If FormShownChecker.IsOpen(CType(FormRegistry.SharedObject, Frm_CstmTaggingWord)) Then
                Dim activated As Boolean = ControlFocuser.Activate(CType(FormRegistry.SharedObject, Frm_CstmTaggingWord))
                ControlRefresher2.Refresh(CType(FormRegistry.SharedObject, Frm_CstmTaggingWord))
                Exit Sub
            End If
        End If
        Try
            ' The empty table is filled in place by GetDataTable below; its rows decide which of
            ' the branches runs.
            Dim dtpmain As DataTable = DataTableFactory.CreateTable()

            SessionState.ShowWait(ManifestKeyHolder.GetInt(273520), ManifestKeyHolder.GetInt(273524))
            SessionState.ToStr(ManifestDataHolder.GetString2(321362), ManifestKeyHolder.GetInt(273528), ManifestKeyHolder.GetInt(273532))
            ' The connection is initialised with the report subtitle, a filter built from the
            ' report file name and input file, and the base path, and this runs before the
            ' GetDataTable call on the same _remoteServer.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetBasePath(), ManifestKeyHolder.GetInt(273536))

            _remoteServer.GetDataTable(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(321777), AppSettings.LastMessage, dtpmain, ManifestDataHolder.GetString2(321615))

            ' Only a result whose row count equals the manifest-supplied count takes the download
            ' path; any other count, including an empty table, goes to the Frm_worddoc dialog in
            ' the Else branch.
            If RowCounter.Count(RowCollectionProvider.GetRows(dtpmain)) = ManifestKeyHolder.GetInt(273540) Then
                ' A single row supplies everything that follows: the type column tested below, the
                ' file-name column, the byte content and the numeric value passed to the load
                ' call.
                Dim drpcurr As DataRow = DataRowAccessor.GetRow(RowCollectionProvider.GetRows(dtpmain), ManifestKeyHolder.GetInt(273544))
                Dim templateBytes As Byte()
                Dim localPath As String
                Dim callArgs As Object()
                Dim copyBack As Boolean()
                ' The type column is turned into a key, normalised and compared with two strings;
                ' Or evaluates both comparisons, and a match on either selects this branch. A
                ' value matching neither this nor the ElseIf list leaves the method without
                ' further action.
                If App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(drpcurr, ManifestDataHolder.GetString2(321913)))), ManifestDataHolder.GetString2(217046), ManifestKeyHolder.GetInt(273548) <> 0) = ManifestKeyHolder.GetInt(273552) Or App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(drpcurr, ManifestDataHolder.GetString2(321913)))), ManifestDataHolder.GetString2(275037), ManifestKeyHolder.GetInt(273556) <> 0) = ManifestKeyHolder.GetInt(273560) Then
                    SessionState.ToStr(ManifestDataHolder.GetString2(321630), ManifestKeyHolder.GetInt(273564), ManifestKeyHolder.GetInt(273568))
                    ' The local file path is built as base path plus a fixed folder string, then
                    ' the row's file-name column, then a fixed suffix. The same expression is
                    ' rebuilt for localPath below, so both must change together or the form would
                    ' load a different file from the one written.
                    Dim wrdfs As FileStream = FileOpener.Open(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(3019)), RowFieldReader.GetColumnValue(drpcurr, ManifestDataHolder.GetString2(321669))), ManifestDataHolder.GetString2(156087))), CType(ManifestKeyHolder.GetInt(273572), FileMode))
                    templateBytes = DirectCast(RowFieldReader.GetColumnValue(drpcurr, ManifestDataHolder.GetString2(321684)), Byte())
                    ' The whole byte array from the row is written, from the manifest-supplied
                    ' offset up to templateBytes.Length, and the stream is closed before the form
                    ' is asked to open the file.
                    FileWriter.Write(wrdfs, templateBytes, ManifestKeyHolder.GetInt(273576), templateBytes.Length)
                    FileCloser.Close(wrdfs)
                    localPath = SessionState.GetLocalPath(Base64Encoder.Encode(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(3019)), RowFieldReader.GetColumnValue(drpcurr, ManifestDataHolder.GetString2(321669))), ManifestDataHolder.GetString2(156087)))))
                    ' A fresh form replaces whatever SharedObject held, so the reuse check at the
                    ' top finds this instance on the next click while it stays open.
                    FormRegistry.SharedObject = New Frm_CstmTaggingWord
                    Dim userTarget As Object = FormRegistry.SharedObject
                    Dim userMember As String = ManifestDataHolder.GetString2(345287)
                    Dim userArgs As Object() = New Object(ManifestKeyHolder.GetInt(273580) - 1) {}
                    userArgs(ManifestKeyHolder.GetInt(273584)) = FormRegistry.MainForm
                    ' Late-bound property set by name on the new form, giving it
                    ' FormRegistry.MainForm as its single argument.
                    LateMemberSetter.SetMember(userTarget, Nothing, userMember, userArgs, Nothing, Nothing)
                    Dim optionTarget As Object = FormRegistry.SharedObject
                    Dim optionMember As String = ManifestDataHolder.GetString2(345306)
                    Dim optionArgs As Object() = New Object(ManifestKeyHolder.GetInt(273588) - 1) {}
                    optionArgs(ManifestKeyHolder.GetInt(273592)) = ManifestKeyHolder.GetInt(273596)
                    ' Late-bound call by name with one manifest-supplied argument, made before the
                    ' form is shown.
                    Dim optionResult As Object = MemberInvoker.CallMember(optionTarget, Nothing, optionMember, optionArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(273600) <> 0)
                    SessionState.ToStr(ManifestDataHolder.GetString2(82547), ManifestKeyHolder.GetInt(273604), ManifestKeyHolder.GetInt(273608))
                    ' The member named here is invoked with an empty argument array; its return
                    ' value is not used.
                    Dim showResult As Object = MemberInvoker.CallMember(FormRegistry.SharedObject, Nothing, ManifestDataHolder.GetString2(156918), New Object(ManifestKeyHolder.GetInt(273612) - 1) {}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(273616) <> 0)
                    Dim loadTarget As Object = FormRegistry.SharedObject
                    Dim loadMember As String = ManifestDataHolder.GetString2(345329)
                    Dim loadArgs As Object() = New Object(ManifestKeyHolder.GetInt(273620) - 1) {}
                    loadArgs(ManifestKeyHolder.GetInt(273624)) = localPath
                    ' The load call receives the local path and the row's numeric column converted
                    ' to Double.
                    loadArgs(ManifestKeyHolder.GetInt(273628)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(drpcurr, ManifestDataHolder.GetString2(26016))))
                    ' callArgs and loadArgs are the same array, so any value the late-bound call
                    ' writes back into it is visible through callArgs.
                    callArgs = loadArgs
                    ' The copy-back flags tell MemberInvoker which arguments to treat as
                    ' by-reference; only the flagged slot is read back after the call.
                    Dim loadCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(273632) - 1) {}
                    loadCopyBack(ManifestKeyHolder.GetInt(273636)) = ManifestKeyHolder.GetInt(273640) <> 0
                    copyBack = loadCopyBack
                    Dim loadResult As Object = MemberInvoker.CallMember(loadTarget, Nothing, loadMember, loadArgs, Nothing, Nothing, loadCopyBack, ManifestKeyHolder.GetInt(273644) <> 0)
                    ' When the flagged slot was written back, the updated value is converted to
                    ' String and replaces localPath.
                    If copyBack(ManifestKeyHolder.GetInt(273648)) Then
                        localPath = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(273652))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                    End If
                    SessionState.HideWait()
                ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(drpcurr, ManifestDataHolder.GetString2(321913)))), ManifestDataHolder.GetString2(275026), ManifestKeyHolder.GetInt(273656) <> 0) = ManifestKeyHolder.GetInt(273660) Or App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(drpcurr, ManifestDataHolder.GetString2(321913)))), ManifestDataHolder.GetString2(275017), ManifestKeyHolder.GetInt(273664) <> 0) = ManifestKeyHolder.GetInt(273668) Or App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(drpcurr, ManifestDataHolder.GetString2(321913)))), ManifestDataHolder.GetString2(38302), ManifestKeyHolder.GetInt(273672) <> 0) = ManifestKeyHolder.GetInt(273676) Then
                    SessionState.ToStr(ManifestDataHolder.GetString2(321630), ManifestKeyHolder.GetInt(273680), ManifestKeyHolder.GetInt(273684))
                    Dim wrdfs As FileStream = FileOpener.Open(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(3019)), RowFieldReader.GetColumnValue(drpcurr, ManifestDataHolder.GetString2(321669))), ManifestDataHolder.GetString2(156087))), CType(ManifestKeyHolder.GetInt(273688), FileMode))
                    Dim docBytes As Byte() = DirectCast(RowFieldReader.GetColumnValue(drpcurr, ManifestDataHolder.GetString2(321684)), Byte())
                    FileWriter.Write(wrdfs, docBytes, ManifestKeyHolder.GetInt(273692), docBytes.Length)
                    FileCloser.Close(wrdfs)
                    Dim docPath As String = SessionState.GetLocalPath(Base64Encoder.Encode(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(3019)), RowFieldReader.GetColumnValue(drpcurr, ManifestDataHolder.GetString2(321669))), ManifestDataHolder.GetString2(156087)))))
                    FormRegistry.SharedObject = New Frm_CstmTaggingWord
                    Dim userTarget As Object = FormRegistry.SharedObject
                    Dim userMember As String = ManifestDataHolder.GetString2(345287)
                    Dim userArgs As Object() = New Object(ManifestKeyHolder.GetInt(273696) - 1) {}
                    userArgs(ManifestKeyHolder.GetInt(273700)) = FormRegistry.MainForm
                    LateMemberSetter.SetMember(userTarget, Nothing, userMember, userArgs, Nothing, Nothing)
                    Dim optionTarget As Object = FormRegistry.SharedObject
                    Dim optionMember As String = ManifestDataHolder.GetString2(345306)
                    Dim optionArgs As Object() = New Object(ManifestKeyHolder.GetInt(273704) - 1) {}
                    optionArgs(ManifestKeyHolder.GetInt(273708)) = ManifestKeyHolder.GetInt(273712)
                    Dim optionResult As Object = MemberInvoker.CallMember(optionTarget, Nothing, optionMember, optionArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(273716) <> 0)
                    SessionState.ToStr(ManifestDataHolder.GetString2(82547), ManifestKeyHolder.GetInt(273720), ManifestKeyHolder.GetInt(273724))
                    Dim showResult As Object = MemberInvoker.CallMember(FormRegistry.SharedObject, Nothing, ManifestDataHolder.GetString2(156918), New Object(ManifestKeyHolder.GetInt(273728) - 1) {}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(273732) <> 0)
                    Dim loadTarget As Object = FormRegistry.SharedObject
                    ' This member name is the only difference from the first branch; the form, its
                    ' owner argument and the path passed in are built the same way.
                    Dim loadMember As String = ManifestDataHolder.GetString2(345350)
                    Dim loadArgs As Object() = New Object(ManifestKeyHolder.GetInt(273736) - 1) {}
                    loadArgs(ManifestKeyHolder.GetInt(273740)) = docPath
                    loadArgs(ManifestKeyHolder.GetInt(273744)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(drpcurr, ManifestDataHolder.GetString2(26016))))
                    callArgs = loadArgs
                    Dim loadCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(273748) - 1) {}
                    loadCopyBack(ManifestKeyHolder.GetInt(273752)) = ManifestKeyHolder.GetInt(273756) <> 0
                    copyBack = loadCopyBack
                    Dim loadResult As Object = MemberInvoker.CallMember(loadTarget, Nothing, loadMember, loadArgs, Nothing, Nothing, loadCopyBack, ManifestKeyHolder.GetInt(273760) <> 0)
                    If copyBack(ManifestKeyHolder.GetInt(273764)) Then
                        docPath = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(273768))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                    End If
                    SessionState.HideWait()
                End If
            Else
                ' The wait dialog is closed before any modal dialog opens, so it cannot sit over
                ' Frm_worddoc.
                SessionState.HideWait()
                ' A Frm_worddoc is created and shown modally when none is registered or the
                ' registered one is disposed; a live instance is only activated, without calling
                ' sendoption or showing it again.
                If FormRegistry.WorddocForm Is Nothing Then
                    FormRegistry.WorddocForm = New Frm_worddoc
                    FormRegistry.WorddocForm.sendoption(ManifestKeyHolder.GetInt(273772), ManifestKeyHolder.GetInt(273776))
                    Dim drword As DialogResult = DialogRunner.ShowDialog(FormRegistry.WorddocForm)
                ElseIf FormOpenChecker.IsDisposed(FormRegistry.WorddocForm) Then
                    FormRegistry.WorddocForm = New Frm_worddoc
                    FormRegistry.WorddocForm.sendoption(ManifestKeyHolder.GetInt(273780), ManifestKeyHolder.GetInt(273784))
                    Dim drword As DialogResult = DialogRunner.ShowDialog(FormRegistry.WorddocForm)
                Else
                    Dim activated As Boolean = ControlFocuser.Activate(FormRegistry.WorddocForm)
                End If

            End If
        Catch ex As Exception
            ' Any failure in the fetch, the file write or the late-bound calls ends up here and is
            ' shown to the user as a formatted message.
            Dim drmsg As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))
        End Try

    End Sub

    ''' <summary>
    ''' Opens a new pending-issues dialog on each call, passes it _pendingOption and waits modally
    ''' for it to close.
    ''' </summary>
    Private Sub OnShowPendingIssues(e As Object, f As EventArgs)
        Dim frmqgen As New frm_PendingIssues
        frmqgen.SendOption(_pendingOption)
        Dim drqgen As DialogResult = DialogRunner.ShowDialog(frmqgen)
    End Sub

    ''' <summary>
    ''' Applies the manifest-supplied protection flag to the spreadsheet control, then protects the
    ''' active sheet with the shared password only if it is not already protected, so a sheet
    ''' protected earlier keeps its existing permissions.
    ''' </summary>
    Private Sub OnProtectSheetClick(e As Object, f As EventArgs)
        SheetProtector.SetProtection(Spreadsheet, ManifestKeyHolder.GetInt(273788) <> 0)
        If SheetProtectionChecker.IsProtected(SpreadsheetPartReader.GetActiveSheet(Spreadsheet)) = False Then
            WorksheetProtector.Protect(SpreadsheetPartReader.GetActiveSheet(Spreadsheet), ManifestDataHolder.GetString2(272207), CType(ManifestKeyHolder.GetInt(273792), WorksheetProtectionPermissions))
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as OnProtectSheetClick, using its own manifest-supplied flag and permissions
    ''' value.
    ''' </summary>
    Private Sub OnUnprotectSheetClick(e As Object, f As EventArgs)
        SheetProtector.SetProtection(Spreadsheet, ManifestKeyHolder.GetInt(273796) <> 0)
        If SheetProtectionChecker.IsProtected(SpreadsheetPartReader.GetActiveSheet(Spreadsheet)) = False Then
            WorksheetProtector.Protect(SpreadsheetPartReader.GetActiveSheet(Spreadsheet), ManifestDataHolder.GetString2(272207), CType(ManifestKeyHolder.GetInt(273800), WorksheetProtectionPermissions))
        End If
    End Sub

    ''' <summary>
    ''' Handles Ctrl-key shortcuts: one key code only suppresses the keystroke, and another saves
    ''' the workbook to a fixed file and starts it.
    ''' </summary>
    Private Sub OnSaveShortcut(e As Object, f As System.Windows.Forms.KeyEventArgs)
        If ControlKeyChecker.IsControlPressed(f) And CInt(KeyCodeReader.GetKeyCode(f)) = ManifestKeyHolder.GetInt(273804) Then
            KeyEventFlagSetter.SetSuppress(f, ManifestKeyHolder.GetInt(273808) <> 0)
        End If
        If ControlKeyChecker.IsControlPressed(f) And CInt(KeyCodeReader.GetKeyCode(f)) = ManifestKeyHolder.GetInt(273812) Then
            ' Every protected worksheet is unprotected with the shared password before saving, so
            ' when the password matches the saved file contains those sheets unprotected; this
            ' handler does not protect them again.
            For Each sheet As Worksheet In WorkbookSheetsAccessor.GetWorksheets(SpreadsheetDocumentGetter.GetWorkbook(Spreadsheet))
                If SheetProtectionChecker.IsProtected(sheet) Then
                    Dim unprotected As Boolean = SheetUnprotector.Unprotect(sheet, ManifestDataHolder.GetString2(272207))
                End If
            Next
            ' Any earlier copy at the fixed path under the base path is deleted before a new
            ' stream is opened on it.
            If FileChecker.Exists(TextTrimmer.GetPath(FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(379460)))) Then
                FileDeleter.Delete(FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(379460)))
            End If
            Using savefs As FileStream = FileOpener.Open(FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(379460)), CType(ManifestKeyHolder.GetInt(273816), FileMode))
                ' The whole workbook is written as Xlsx into the open stream.
                SpreadsheetSaver.Save(Spreadsheet, savefs, DevExpress.Spreadsheet.DocumentFormat.Xlsx)
                ' ProcessStarter is given the path of the file just written, and this runs while
                ' the save stream is still inside its Using block.
                Dim savedProcess As Process = ProcessStarter.Start(FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(379460)))
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the protect and unprotect handlers, with its own manifest-supplied flag and
    ''' permissions value.
    ''' </summary>
    Private Sub OnLockSheetClick(e As Object, f As EventArgs)
        SheetProtector.SetProtection(Spreadsheet, ManifestKeyHolder.GetInt(273820) <> 0)
        If SheetProtectionChecker.IsProtected(SpreadsheetPartReader.GetActiveSheet(Spreadsheet)) = False Then
            WorksheetProtector.Protect(SpreadsheetPartReader.GetActiveSheet(Spreadsheet), ManifestDataHolder.GetString2(272207), CType(ManifestKeyHolder.GetInt(273824), WorksheetProtectionPermissions))
        End If

    End Sub

    ''' <summary>
    ''' Clears a cell range on each sheet named in _pendingItems and then empties the list.
    ''' </summary>
    Private Sub ProcessPendingItems(e As Object, f As EventArgs)
        Try
            ' The bounds and step come from the manifest; the upper bound is the list count minus
            ' a manifest value, so the range covered depends on that offset.
            For i As Integer = ManifestKeyHolder.GetInt(273832) To ListCounter.Count(_pendingItems) - ManifestKeyHolder.GetInt(273828) Step ManifestKeyHolder.GetInt(273844)
                Try
                    ' Each item is turned into a key, cleaned by SessionState and used as the
                    ' sheet name for ClearCellRange.
                    Dim sheetName As String = StringConverter2.AsString(SessionState.Clean(CObj(KeyConverter.ToKey(IndexedItemReader.GetItem(_pendingItems, i)))))
                    ' Errors are caught per item, so one bad sheet name does not stop the rest
                    ' from being cleared.
                    ClearCellRange(sheetName, ManifestKeyHolder.GetConstant(273836))
                Catch ex As Exception
                End Try
            Next
            ' The list is replaced after the loop, so items whose clear failed are dropped along
            ' with the rest.
            _pendingItems = ListFactory.CreateStyle()
        Catch ex As Exception
        End Try
    End Sub

End Class
