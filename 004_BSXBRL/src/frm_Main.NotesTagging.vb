Imports System.IO
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports BrasatiaDownload
Imports RemoteClass
Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Brings forward a loaded tagging form, or fetches the stored notes row and opens it in a new
    ''' tagging editor. If the count check finds no stored row, it shows the word document form
    ''' instead.
    ''' </summary>
    Public Sub NotesTaggingToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles NotesTaggingToolStripMenuItem1.Click
        ' The reuse check sits outside the Try, so an exception here is not logged or shown by
        ' this handler's Catch. CType throws if SharedObject holds an object of another type. When
        ' the shared form exists and IsLoaded returns True, the form is activated and refreshed,
        ' and the handler returns without querying the remote server.
        If CType(App.FormRegistry.SharedObject, Frm_CstmTaggingWord) IsNot Nothing Then
            ' A non-Nothing SharedObject that IsLoaded reports as not loaded falls through to the
            ' Try. The new editor built there then replaces it in the registry, so an unloaded
            ' form is never reactivated.
            If App.FormShownChecker.IsLoaded(CType(App.FormRegistry.SharedObject, Frm_CstmTaggingWord)) Then
                Dim Result As Boolean
                ' Activation comes before the refresh, so the existing form is brought to the
                ' front and then redrawn with its current contents. Nothing is fetched again from
                ' the stored row on this path.
                Result = App.ControlFocuser.Activate(CType(App.FormRegistry.SharedObject, Frm_CstmTaggingWord))
                App.ControlRefresher2.RefreshControl(CType(App.FormRegistry.SharedObject, Frm_CstmTaggingWord))
                ' Returning here means Begin is not called for this click. No session is opened,
                ' and none of the Finish calls below are reached.
                Exit Sub
            End If
        End If

        ' Every later step runs inside this Try: the remote query, the file write and the
        ' late-bound calls on the editor. A failure in any of them reaches the Catch at the end,
        ' which also ends the session.
        Try
            ' The table from CreateTable is passed to GetDataTable below. The row count that
            ' follows reads that same object.
            Dim DtFINcode As DataTable = App.DataTableFactory.CreateTable()
            ' Each branch that completes ends this session with Finish. The Else branch calls
            ' Finish before it shows the word document form.
            App.SessionState.Begin(App.ManifestKeyHolder.GetInt(194940), App.ManifestKeyHolder.GetInt(194944))
            ' Right after Begin, ToStr is called on the session with a configured string and two
            ' configured integers. The same call pattern comes back before the file write and
            ' between the editor calls, each time with its own configured string.
            App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321362), App.ManifestKeyHolder.GetInt(194948), App.ManifestKeyHolder.GetInt(194952))
            ' InitialiseConn runs on every click, before GetDataTable, with the same
            ' ReportSubtitle. _remoteServer is used without a Nothing check, so an unset field
            ' raises NullReferenceException, which the Catch reports.
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder3.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.UserName, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetAppPath(), App.ManifestKeyHolder.GetInt(194956))
            ' DtFINcode goes in as an argument and is read straight afterwards, so the rows
            ' counted below are whatever this call leaves in that table. The connection opened one
            ' step earlier uses the same ReportSubtitle that is passed here as the first argument.
            _remoteServer.GetDataTable(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(321777), App.AppSettings.LastMessage, DtFINcode, App.ManifestDataHolder.GetString2(321615))

            ' Only a row count equal to the configured value takes the stored-document path. Any
            ' other count, zero included, goes to the word document form in the Else branch.
            If App.RowCounter.Count(App.RowCollectionProvider.GetRows(DtFINcode)) = App.ManifestKeyHolder.GetInt(194960) Then
                ' The row is taken at a fixed configured index of the rows just counted. The count
                ' check above has already confirmed how many rows there are.
                Dim DtRow As DataRow = App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(DtFINcode), App.ManifestKeyHolder.GetInt(194964))

                ' These four variables are declared once for both type branches. The first branch
                ' uses all four. The ElseIf branch keeps its own byte array and path variables and
                ' reuses only CallArgs and CopyBack.
                Dim ByteArry() As Byte
                Dim Srcpth As String
                Dim CallArgs() As Object
                Dim CopyBack() As Boolean
                ' The type column is read, converted and normalized again for each comparison.
                ' Because this uses Or, every comparison is evaluated even after a match. A match
                ' on either of these two keys loads through one member. The ElseIf tests three
                ' other keys and loads through a different member. A value matching none of the
                ' five keys opens no editor.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(217046), App.ManifestKeyHolder.GetInt(194968) <> 0) = App.ManifestKeyHolder.GetInt(194972) Or App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(275037), App.ManifestKeyHolder.GetInt(194976) <> 0) = App.ManifestKeyHolder.GetInt(194980) Then
                    ' Both type branches make this same ToStr call, with the same configured
                    ' string, before writing the stored bytes to disk.
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321630), App.ManifestKeyHolder.GetInt(194984), App.ManifestKeyHolder.GetInt(194988))
                    ' The target path is the app path combined with a configured segment by
                    ' BuildFilter, then joined with a name column of the row and a configured
                    ' suffix, then converted to text. For example, app path A, row name N and
                    ' suffix S give the text of Join(Join(BuildFilter(A, segment), N), S). The
                    ' FileMode comes from a configured integer cast to the enum.
                    Dim Fls As FileStream = App.FileOpener.Open(App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(App.AppPaths2.GetAppPath(), App.ManifestDataHolder.GetString2(3019)), App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321669))), App.ManifestDataHolder.GetString2(156087))), CType(App.ManifestKeyHolder.GetInt(194992), FileMode))
                    ' CType throws InvalidCastException if the column holds anything other than a
                    ' Byte array. If the column holds Nothing, the Length read on the next line
                    ' throws NullReferenceException. Either exception ends in the Catch.
                    Try
                        ByteArry = CType(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321684)), Byte())
                        ' The count passed is ByteArry.Length, so the whole array is written,
                        ' starting from a configured offset into it.
                        App.FileWriter.Write(Fls, ByteArry, App.ManifestKeyHolder.GetInt(194996), ByteArry.Length)
                    Finally
                        ' The close in Finally releases the file handle before an exception from
                        ' the cast or the write travels on to the outer Catch. The editor is
                        ' created only after this close.
                        App.FileCloser.Close(Fls)
                    End Try

                    ' The editor is given MapPath of the Base64 text of the written file's path,
                    ' not the file path itself.
                    Srcpth = App.SessionState.MapPath(App.Base64Encoder.Encode(App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(App.AppPaths2.GetAppPath(), App.ManifestDataHolder.GetString2(3019)), App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321669))), App.ManifestDataHolder.GetString2(156087)))))

                    ' The new form replaces the registry's SharedObject. The reuse check at the
                    ' top of every tagging handler inspects this object on the next click, so any
                    ' loaded tagging form blocks all three handlers from opening another.
                    App.FormRegistry.SharedObject = New Frm_CstmTaggingWord()
                    ' The bound in a VB array declaration is the upper index, so subtracting one
                    ' gives exactly the configured number of slots. For example, a count of 2
                    ' gives indices 0 and 1.
                    Dim InitArgs(App.ManifestKeyHolder.GetInt(195000) - 1) As Object
                    ' The configured index must be below the configured size read just above, or
                    ' this assignment throws IndexOutOfRangeException. That exception is then
                    ' reported by the Catch.
                    InitArgs(App.ManifestKeyHolder.GetInt(195004)) = App.FormRegistry.MainForm
                    ' The member name is passed as a string and resolved at run time. A rename on
                    ' Frm_CstmTaggingWord is therefore not caught at compile time. The same
                    ' applies to every CallMember below.
                    App.LateMemberSetter.SetMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345287), InitArgs, Nothing, Nothing)
                    ' In this handler OpenArgs holds one configured integer. The two asset
                    ' handlers fill two slots of an array built the same way.
                    Dim OpenArgs(App.ManifestKeyHolder.GetInt(195008) - 1) As Object
                    ' The open call receives a configured number, not anything taken from the
                    ' fetched row.
                    OpenArgs(App.ManifestKeyHolder.GetInt(195012)) = App.ManifestKeyHolder.GetInt(195016)
                    ' The calls run in a fixed order: set MainForm, call with OpenArgs, call with
                    ' no arguments, then load with the path. The compiler checks neither the order
                    ' nor the names.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345306), OpenArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(195020) <> 0)
                    ' A second ToStr step on the session sits between the open call and the call
                    ' that takes no arguments.
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(82547), App.ManifestKeyHolder.GetInt(195024), App.ManifestKeyHolder.GetInt(195028))
                    ' New Object(n - 1) {} builds n slots that all hold Nothing. For example, a
                    ' configured count of 0 gives New Object(-1) {}, a zero-length array, which is
                    ' how a call with no arguments is passed to CallMember.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(156918), New Object(App.ManifestKeyHolder.GetInt(195032) - 1) {}, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(195036) <> 0)
                    ' LoadArgs carries two values for the load member: the mapped path and a
                    ' number read from the same row.
                    Dim LoadArgs(App.ManifestKeyHolder.GetInt(195040) - 1) As Object
                    ' The path stored here is the MapPath result, so the load member receives that
                    ' text and not the plain file path written above.
                    LoadArgs(App.ManifestKeyHolder.GetInt(195044)) = Srcpth
                    ' The second load argument is a column of the same row whose bytes were
                    ' written, parsed to an integer.
                    LoadArgs(App.ManifestKeyHolder.GetInt(195048)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(26016))))
                    ' CallArgs and LoadArgs refer to the same array. A value the invoked member
                    ' writes back into LoadArgs is therefore what the copy-back read below sees
                    ' through CallArgs.
                    CallArgs = LoadArgs
                    ' The flag array goes to CallMember alongside LoadArgs. After the call, the If
                    ' below tests the flag at one index. When it is True, the path is taken back
                    ' out of CallArgs and converted to String.
                    Dim LoadCopyBack(App.ManifestKeyHolder.GetInt(195052) - 1) As Boolean
                    ' The flag is a configured integer compared with zero. For example, 1 gives
                    ' True and 0 gives False. Only this one index is set, and any other slots keep
                    ' the Boolean default of False.
                    LoadCopyBack(App.ManifestKeyHolder.GetInt(195056)) = App.ManifestKeyHolder.GetInt(195060) <> 0
                    ' CopyBack and LoadCopyBack refer to one array. A flag that the load call
                    ' changes in LoadCopyBack is therefore seen when CopyBack is tested below.
                    CopyBack = LoadCopyBack
                    ' Like every CallMember call here, the last argument is a configured integer
                    ' compared with zero. Its True or False value is therefore fixed by
                    ' configuration and does not depend on the row.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345329), LoadArgs, Nothing, Nothing, LoadCopyBack, App.ManifestKeyHolder.GetInt(195064) <> 0)
                    ' The index tested here is configured separately from the index set above. The
                    ' copy-back read happens only when the flag at this index is True.
                    If CopyBack(App.ManifestKeyHolder.GetInt(195068)) Then
                        ' The slot value is unwrapped, changed to the String type resolved from
                        ' its type handle, and passed through CStr. The result replaces Srcpth.
                        Srcpth = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(CallArgs(App.ManifestKeyHolder.GetInt(195072))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                    End If
                    ' Finish closes the session opened by Begin once the editor has been loaded.
                    ' If a step above throws, this Finish is skipped and the Catch calls it
                    ' instead.
                    App.SessionState.Finish()

                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(275026), App.ManifestKeyHolder.GetInt(195076) <> 0) = App.ManifestKeyHolder.GetInt(195080) Or App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(275017), App.ManifestKeyHolder.GetInt(195084) <> 0) = App.ManifestKeyHolder.GetInt(195088) Or App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(38302), App.ManifestKeyHolder.GetInt(195092) <> 0) = App.ManifestKeyHolder.GetInt(195096) Then
                    ' This branch repeats the first one step for step with its own configured
                    ' integers. The member used for the final load call is the only difference.
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321630), App.ManifestKeyHolder.GetInt(195100), App.ManifestKeyHolder.GetInt(195104))
                    ' The path expression is the same as in the first branch, so both branches
                    ' write to the same file for a given row's name column.
                    Dim DocFls As FileStream = App.FileOpener.Open(App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(App.AppPaths2.GetAppPath(), App.ManifestDataHolder.GetString2(3019)), App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321669))), App.ManifestDataHolder.GetString2(156087))), CType(App.ManifestKeyHolder.GetInt(195108), FileMode))
                    Try
                        ' DocArry is declared inside the Try, so it goes out of scope once the
                        ' Finally has closed the stream.
                        Dim DocArry() As Byte = CType(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321684)), Byte())
                        App.FileWriter.Write(DocFls, DocArry, App.ManifestKeyHolder.GetInt(195112), DocArry.Length)
                    Finally
                        ' As in the first branch, the close in Finally releases the file before a
                        ' cast or write exception reaches the Catch.
                        App.FileCloser.Close(DocFls)
                    End Try
                    ' DocPth is built from the same expression as the file just written, then
                    ' Base64 encoded and passed through MapPath.
                    Dim DocPth As String = App.SessionState.MapPath(App.Base64Encoder.Encode(App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(App.AppPaths2.GetAppPath(), App.ManifestDataHolder.GetString2(3019)), App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321669))), App.ManifestDataHolder.GetString2(156087)))))

                    ' The new editor goes into SharedObject before any setup call. If a late-bound
                    ' call below throws, the registry still holds this new form, and the next
                    ' click tests that form with IsLoaded.
                    App.FormRegistry.SharedObject = New Frm_CstmTaggingWord()
                    Dim InitArgs(App.ManifestKeyHolder.GetInt(195116) - 1) As Object
                    ' InitArgs again carries the main form, and it is set on the new editor
                    ' through the same member name as in the first branch.
                    InitArgs(App.ManifestKeyHolder.GetInt(195120)) = App.FormRegistry.MainForm
                    App.LateMemberSetter.SetMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345287), InitArgs, Nothing, Nothing)
                    Dim OpenArgs(App.ManifestKeyHolder.GetInt(195124) - 1) As Object
                    OpenArgs(App.ManifestKeyHolder.GetInt(195128)) = App.ManifestKeyHolder.GetInt(195132)
                    ' The open call uses the same member name as the first branch, with one
                    ' configured value in OpenArgs.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345306), OpenArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(195136) <> 0)
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(82547), App.ManifestKeyHolder.GetInt(195140), App.ManifestKeyHolder.GetInt(195144))
                    ' The no-argument call gets an array sized from a configured count, in the
                    ' same way as in the first branch.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(156918), New Object(App.ManifestKeyHolder.GetInt(195148) - 1) {}, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(195152) <> 0)
                    Dim LoadArgs(App.ManifestKeyHolder.GetInt(195156) - 1) As Object
                    LoadArgs(App.ManifestKeyHolder.GetInt(195160)) = DocPth
                    LoadArgs(App.ManifestKeyHolder.GetInt(195164)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(26016))))
                    CallArgs = LoadArgs
                    Dim LoadCopyBack(App.ManifestKeyHolder.GetInt(195168) - 1) As Boolean
                    LoadCopyBack(App.ManifestKeyHolder.GetInt(195172)) = App.ManifestKeyHolder.GetInt(195176) <> 0
                    CopyBack = LoadCopyBack
                    ' The load member named here differs from the first branch. The copy-back
                    ' handling after it is the same.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345350), LoadArgs, Nothing, Nothing, LoadCopyBack, App.ManifestKeyHolder.GetInt(195180) <> 0)
                    ' The flag tested is in the LoadCopyBack array that went to the load call,
                    ' reached here through CopyBack.
                    If CopyBack(App.ManifestKeyHolder.GetInt(195184)) Then
                        ' When the flag is True, DocPth is replaced by the slot value converted to
                        ' String.
                        DocPth = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(CallArgs(App.ManifestKeyHolder.GetInt(195188))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                    End If
                    ' Finish runs once the editor is loaded. If any step above threw, the Catch
                    ' runs Finish instead.
                    App.SessionState.Finish()
                End If
            Else
                ' The session is ended before the word document form is created or activated, so
                ' it is not left open while that form is in use.
                App.SessionState.Finish()
                ' There are three cases: no form yet, an existing form for which
                ' FormOpenChecker.Check returns True, and any other existing form. The first two
                ' build a new form, call sendoption and run it through DialogRunner. The third
                ' only activates the form already held.
                If App.FormRegistry.WorddocForm Is Nothing Then
                    ' The fresh form is stored in the registry before sendoption and Run. Later
                    ' clicks that reach this branch therefore find it there and test it with
                    ' FormOpenChecker.
                    App.FormRegistry.WorddocForm = New Frm_worddoc()
                    ' sendoption receives two configured integers before the form is run.
                    App.FormRegistry.WorddocForm.sendoption(App.ManifestKeyHolder.GetInt(195192), App.ManifestKeyHolder.GetInt(195196))
                    ' Run is given the registered form and returns a DialogResult.
                    Dim Dlgres As DialogResult = App.DialogRunner.Run(App.FormRegistry.WorddocForm)
                ElseIf App.FormOpenChecker.Check(App.FormRegistry.WorddocForm) Then
                    App.FormRegistry.WorddocForm = New Frm_worddoc()
                    App.FormRegistry.WorddocForm.sendoption(App.ManifestKeyHolder.GetInt(195200), App.ManifestKeyHolder.GetInt(195204))
                    Dim Dlgres As DialogResult = App.DialogRunner.Run(App.FormRegistry.WorddocForm)
                Else
                    ' Activate brings the registered form forward. No new form is built, and
                    ' sendoption is not called again.
                    Dim scc As Boolean = App.ControlFocuser.Activate(App.FormRegistry.WorddocForm)
                End If
            End If
        Catch ex As Exception
            ' The exception is logged and shown as a formatted message, then ErrorHandler.Recover
            ' runs. It is not rethrown, so the click returns normally.
            App.ErrorLogger.LogException(ex)
            ' Finish here ends the session that Begin opened, covering any exception raised before
            ' a branch reached its own Finish.
            App.SessionState.Finish()
            Dim Exp As Exception = ex
            ' ExceptionFormatter turns the exception into the text that MessageDisplayer shows.
            ' The message is displayed before Recover runs.
            Dim DLGRES As DialogResult = App.MessageDisplayer.Display(App.ExceptionFormatter.FormatMessage(Exp))
            ' Recover runs last, after logging, Finish and the message.
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Each spreadsheet handler builds a new Frm_spreadbalancesheet on every click with no reuse
    ''' check, so repeated clicks open separate windows. The four handlers differ only in their
    ''' configured values, the template string and the menu item whose Tag goes to AddTables.
    ''' </summary>
    Public Sub ToolStripMenuItem9_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem9.Click
        ' frm is held only in this local variable. No registry field records it, which is why
        ' nothing stops a second click from opening another window.
        Dim frm As New Frm_spreadbalancesheet
        ' Window state comes from a configured integer cast to FormWindowState. It is set before
        ' the tables are added and the form is shown.
        App.WindowStateSetter.SetState(frm, CType(App.ManifestKeyHolder.GetInt(195208), FormWindowState))
        ' The Tag of this menu item is the last argument. Each item's Tag must hold what AddTables
        ' needs for its schedule.
        frm.AddTables(App.ManifestKeyHolder.GetInt(195212), App.ManifestDataHolder.GetString2(345371), App.ManifestKeyHolder.GetInt(195216), App.ControlTagReader.ReadTag(ToolStripMenuItem9))
        ' The form is bound to this main window before Show, so it is already bound when it first
        ' appears.
        App.MdiParentSetter.Bind(frm, Me)
        ' Show is the final step, taken only once the window state, tables and parent binding are
        ' all in place.
        App.FormShower.Show(frm)
    End Sub

    ''' <summary>
    ''' The same four steps as ToolStripMenuItem9_Click, with its own configured window state, its
    ''' own AddTables integers and template string, and the Tag of ToolStripMenuItem12.
    ''' </summary>
    Public Sub ToolStripMenuItem12_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem12.Click
        Dim frm As New Frm_spreadbalancesheet
        App.WindowStateSetter.SetState(frm, CType(App.ManifestKeyHolder.GetInt(195220), FormWindowState))
        ' The first and third AddTables arguments are configured integers. The second is the
        ' configured template string that selects this schedule.
        frm.AddTables(App.ManifestKeyHolder.GetInt(195224), App.ManifestDataHolder.GetString2(345496), App.ManifestKeyHolder.GetInt(195228), App.ControlTagReader.ReadTag(ToolStripMenuItem12))
        App.MdiParentSetter.Bind(frm, Me)
        App.FormShower.Show(frm)
    End Sub

    ''' <summary>
    ''' The same flow again for ToolStripMenuItem11, differing only in its configured values, its
    ''' template string and the menu item whose Tag is read.
    ''' </summary>
    Public Sub ToolStripMenuItem11_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem11.Click
        Dim frm As New Frm_spreadbalancesheet
        App.WindowStateSetter.SetState(frm, CType(App.ManifestKeyHolder.GetInt(195232), FormWindowState))
        ' The Tag is read from ToolStripMenuItem11 itself, so moving this code under another item
        ' without changing this argument would pass the wrong Tag.
        frm.AddTables(App.ManifestKeyHolder.GetInt(195236), App.ManifestDataHolder.GetString2(306870), App.ManifestKeyHolder.GetInt(195240), App.ControlTagReader.ReadTag(ToolStripMenuItem11))
        App.MdiParentSetter.Bind(frm, Me)
        App.FormShower.Show(frm)
    End Sub

    ''' <summary>
    ''' This handler follows the same four steps, with its own configured values and template
    ''' string.
    ''' </summary>
    Public Sub DetailsOfChangeInPromotersShareholdingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetailsOfChangeInPromotersShareholdingToolStripMenuItem.Click
        Dim frm As New Frm_spreadbalancesheet
        App.WindowStateSetter.SetState(frm, CType(App.ManifestKeyHolder.GetInt(195244), FormWindowState))
        ' AddTables receives the Tag of the promoters shareholding menu item, read at click time.
        frm.AddTables(App.ManifestKeyHolder.GetInt(195248), App.ManifestDataHolder.GetString2(307034), App.ManifestKeyHolder.GetInt(195252), App.ControlTagReader.ReadTag(DetailsOfChangeInPromotersShareholdingToolStripMenuItem))
        App.MdiParentSetter.Bind(frm, Me)
        App.FormShower.Show(frm)
    End Sub

    ''' <summary>
    ''' The flow is the same as NotesTaggingToolStripMenuItem1_Click, including the reuse check on
    ''' SharedObject. Opening this schedule while any tagging form is loaded only brings that form
    ''' forward. The one structural difference is that OpenArgs gets two entries here instead of
    ''' one.
    ''' </summary>
    Public Sub AdditionalDetailsOfTangibleAssetsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdditionalDetailsOfTangibleAssetsToolStripMenuItem.Click
        If CType(App.FormRegistry.SharedObject, Frm_CstmTaggingWord) IsNot Nothing Then
            If App.FormShownChecker.IsLoaded(CType(App.FormRegistry.SharedObject, Frm_CstmTaggingWord)) Then
                Dim Result As Boolean
                Result = App.ControlFocuser.Activate(CType(App.FormRegistry.SharedObject, Frm_CstmTaggingWord))
                App.ControlRefresher2.RefreshControl(CType(App.FormRegistry.SharedObject, Frm_CstmTaggingWord))
                ' As in the notes handler, returning here comes before Begin and before the remote
                ' server is contacted.
                Exit Sub
            End If
        End If

        ' The Try starts at table creation. A failure in any later step is logged, shown and
        ' followed by Recover.
        Try
            Dim DtFINcode As DataTable = App.DataTableFactory.CreateTable()
            ' Begin, ToStr, InitialiseConn and GetDataTable run in the same order as in the notes
            ' handler, each with this handler's own configured integers.
            App.SessionState.Begin(App.ManifestKeyHolder.GetInt(195256), App.ManifestKeyHolder.GetInt(195260))
            App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321362), App.ManifestKeyHolder.GetInt(195264), App.ManifestKeyHolder.GetInt(195268))
            ' The filter passed to InitialiseConn is built from the report file name, the user
            ' name and a configured string, the same settings the notes handler uses.
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder3.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.UserName, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetAppPath(), App.ManifestKeyHolder.GetInt(195272))
            ' The string arguments here match those the notes handler passes to GetDataTable.
            _remoteServer.GetDataTable(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(321777), App.AppSettings.LastMessage, DtFINcode, App.ManifestDataHolder.GetString2(321615))

            ' The stored-document path needs the row count to equal this handler's configured
            ' value. Any other count, zero included, leads to the word document form.
            If App.RowCounter.Count(App.RowCollectionProvider.GetRows(DtFINcode)) = App.ManifestKeyHolder.GetInt(195276) Then
                ' The index is configured separately from the count checked above, so the two
                ' values have to agree for a row to exist at that index.
                Dim DtRow As DataRow = App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(DtFINcode), App.ManifestKeyHolder.GetInt(195280))

                Dim ByteArry() As Byte
                Dim Srcpth As String
                Dim CallArgs() As Object
                Dim CopyBack() As Boolean
                ' The type column is compared against the same two keys as in the first branch of
                ' the notes handler.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(217046), App.ManifestKeyHolder.GetInt(195284) <> 0) = App.ManifestKeyHolder.GetInt(195288) Or App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(275037), App.ManifestKeyHolder.GetInt(195292) <> 0) = App.ManifestKeyHolder.GetInt(195296) Then
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321630), App.ManifestKeyHolder.GetInt(195300), App.ManifestKeyHolder.GetInt(195304))
                    ' The file goes to the same path expression as in the notes handler, so a row
                    ' with the same name column writes the same file whichever handler runs.
                    Dim Fls As FileStream = App.FileOpener.Open(App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(App.AppPaths2.GetAppPath(), App.ManifestDataHolder.GetString2(3019)), App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321669))), App.ManifestDataHolder.GetString2(156087))), CType(App.ManifestKeyHolder.GetInt(195308), FileMode))
                    Try
                        ByteArry = CType(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321684)), Byte())
                        ' The whole byte array is written, starting at a configured offset into
                        ' it.
                        App.FileWriter.Write(Fls, ByteArry, App.ManifestKeyHolder.GetInt(195312), ByteArry.Length)
                    Finally
                        ' The close in Finally releases the file before a cast or write exception
                        ' reaches the Catch.
                        App.FileCloser.Close(Fls)
                    End Try

                    ' Srcpth is built from the same expression as the file opened above, so the
                    ' row's name column is read a second time here.
                    Srcpth = App.SessionState.MapPath(App.Base64Encoder.Encode(App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(App.AppPaths2.GetAppPath(), App.ManifestDataHolder.GetString2(3019)), App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321669))), App.ManifestDataHolder.GetString2(156087)))))

                    ' The new editor is placed in SharedObject before its setup calls. If a later
                    ' call throws, this form stays in the registry for the next click's reuse
                    ' check.
                    App.FormRegistry.SharedObject = New Frm_CstmTaggingWord()
                    Dim InitArgs(App.ManifestKeyHolder.GetInt(195316) - 1) As Object
                    InitArgs(App.ManifestKeyHolder.GetInt(195320)) = App.FormRegistry.MainForm
                    ' MainForm is set through the same late-bound member name as in the notes
                    ' handler.
                    App.LateMemberSetter.SetMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345287), InitArgs, Nothing, Nothing)
                    Dim OpenArgs(App.ManifestKeyHolder.GetInt(195324) - 1) As Object
                    ' Two OpenArgs slots are filled here. The array size read above must cover
                    ' both configured indices, or the assignment throws IndexOutOfRangeException.
                    OpenArgs(App.ManifestKeyHolder.GetInt(195328)) = App.ManifestKeyHolder.GetInt(195332)
                    ' This second configured value in OpenArgs is what separates the asset
                    ' handlers' open call from the notes handler's one-value call.
                    OpenArgs(App.ManifestKeyHolder.GetInt(195336)) = App.ManifestKeyHolder.GetInt(195340)
                    ' The open call uses the same member name as the notes handler, but passes the
                    ' two-slot array.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345306), OpenArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(195344) <> 0)
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(82547), App.ManifestKeyHolder.GetInt(195348), App.ManifestKeyHolder.GetInt(195352))
                    ' The no-argument call follows the second ToStr step, with an array sized from
                    ' a configured count.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(156918), New Object(App.ManifestKeyHolder.GetInt(195356) - 1) {}, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(195360) <> 0)
                    Dim LoadArgs(App.ManifestKeyHolder.GetInt(195364) - 1) As Object
                    LoadArgs(App.ManifestKeyHolder.GetInt(195368)) = Srcpth
                    LoadArgs(App.ManifestKeyHolder.GetInt(195372)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(26016))))
                    CallArgs = LoadArgs
                    Dim LoadCopyBack(App.ManifestKeyHolder.GetInt(195376) - 1) As Boolean
                    ' The copy-back flag is a configured integer compared with zero. A value of 0
                    ' leaves the read below skipped, unless the call sets the flag.
                    LoadCopyBack(App.ManifestKeyHolder.GetInt(195380)) = App.ManifestKeyHolder.GetInt(195384) <> 0
                    CopyBack = LoadCopyBack
                    ' This branch loads through the same member as the first branch of the notes
                    ' handler.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345329), LoadArgs, Nothing, Nothing, LoadCopyBack, App.ManifestKeyHolder.GetInt(195388) <> 0)
                    If CopyBack(App.ManifestKeyHolder.GetInt(195392)) Then
                        ' When the flag is True, the value at the configured slot is converted to
                        ' String and replaces Srcpth.
                        Srcpth = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(CallArgs(App.ManifestKeyHolder.GetInt(195396))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                    End If
                    ' Finish ends the session once the editor has been loaded.
                    App.SessionState.Finish()

                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(275026), App.ManifestKeyHolder.GetInt(195400) <> 0) = App.ManifestKeyHolder.GetInt(195404) Or App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(275017), App.ManifestKeyHolder.GetInt(195408) <> 0) = App.ManifestKeyHolder.GetInt(195412) Or App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(38302), App.ManifestKeyHolder.GetInt(195416) <> 0) = App.ManifestKeyHolder.GetInt(195420) Then
                    ' This branch matches the three other type keys and uses the second load
                    ' member, as in the notes handler.
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321630), App.ManifestKeyHolder.GetInt(195424), App.ManifestKeyHolder.GetInt(195428))
                    Dim DocFls As FileStream = App.FileOpener.Open(App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(App.AppPaths2.GetAppPath(), App.ManifestDataHolder.GetString2(3019)), App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321669))), App.ManifestDataHolder.GetString2(156087))), CType(App.ManifestKeyHolder.GetInt(195432), FileMode))
                    Dim DocArry() As Byte = CType(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321684)), Byte())
                    App.FileWriter.Write(DocFls, DocArry, App.ManifestKeyHolder.GetInt(195436), DocArry.Length)
                    App.FileCloser.Close(DocFls)
                    ' DocPth uses the same path expression as the file just closed, passed through
                    ' Base64 encoding and MapPath.
                    Dim DocPth As String = App.SessionState.MapPath(App.Base64Encoder.Encode(App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(App.AppPaths2.GetAppPath(), App.ManifestDataHolder.GetString2(3019)), App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321669))), App.ManifestDataHolder.GetString2(156087)))))

                    ' As in the first branch, the new editor replaces SharedObject before any
                    ' late-bound setup call.
                    App.FormRegistry.SharedObject = New Frm_CstmTaggingWord()
                    Dim InitArgs(App.ManifestKeyHolder.GetInt(195440) - 1) As Object
                    InitArgs(App.ManifestKeyHolder.GetInt(195444)) = App.FormRegistry.MainForm
                    App.LateMemberSetter.SetMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345287), InitArgs, Nothing, Nothing)
                    ' OpenArgs gets two configured slots here as well, so the configured size must
                    ' cover both configured indices.
                    Dim OpenArgs(App.ManifestKeyHolder.GetInt(195448) - 1) As Object
                    OpenArgs(App.ManifestKeyHolder.GetInt(195452)) = App.ManifestKeyHolder.GetInt(195456)
                    OpenArgs(App.ManifestKeyHolder.GetInt(195460)) = App.ManifestKeyHolder.GetInt(195464)
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345306), OpenArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(195468) <> 0)
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(82547), App.ManifestKeyHolder.GetInt(195472), App.ManifestKeyHolder.GetInt(195476))
                    ' The call with no arguments comes after the second ToStr step, with an array
                    ' sized from a configured count.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(156918), New Object(App.ManifestKeyHolder.GetInt(195480) - 1) {}, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(195484) <> 0)
                    Dim LoadArgs(App.ManifestKeyHolder.GetInt(195488) - 1) As Object
                    LoadArgs(App.ManifestKeyHolder.GetInt(195492)) = DocPth
                    LoadArgs(App.ManifestKeyHolder.GetInt(195496)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(26016))))
                    CallArgs = LoadArgs
                    Dim LoadCopyBack(App.ManifestKeyHolder.GetInt(195500) - 1) As Boolean
                    LoadCopyBack(App.ManifestKeyHolder.GetInt(195504)) = App.ManifestKeyHolder.GetInt(195508) <> 0
                    CopyBack = LoadCopyBack
                    ' The second load member is used here. The copy-back handling after it matches
                    ' this handler's first branch.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345350), LoadArgs, Nothing, Nothing, LoadCopyBack, App.ManifestKeyHolder.GetInt(195512) <> 0)
                    If CopyBack(App.ManifestKeyHolder.GetInt(195516)) Then
                        ' When the flag is True, DocPth is replaced by the slot value converted to
                        ' String.
                        DocPth = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(CallArgs(App.ManifestKeyHolder.GetInt(195520))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                    End If
                    ' Finish ends the session after the editor is loaded.
                    App.SessionState.Finish()
                End If
            Else
                ' Finish runs before the word document form is opened, as in the notes handler.
                App.SessionState.Finish()
                ' There are three cases, as in the notes handler: create a form when none is
                ' registered, replace it when Check returns True, or otherwise activate it.
                If App.FormRegistry.WorddocForm Is Nothing Then
                    App.FormRegistry.WorddocForm = New Frm_worddoc()
                    ' sendoption receives this handler's own two configured integers before the
                    ' form is run.
                    App.FormRegistry.WorddocForm.sendoption(App.ManifestKeyHolder.GetInt(195524), App.ManifestKeyHolder.GetInt(195528))
                    Dim Dlgres As DialogResult = App.DialogRunner.Run(App.FormRegistry.WorddocForm)
                ElseIf App.FormOpenChecker.Check(App.FormRegistry.WorddocForm) Then
                    App.FormRegistry.WorddocForm = New Frm_worddoc()
                    App.FormRegistry.WorddocForm.sendoption(App.ManifestKeyHolder.GetInt(195532), App.ManifestKeyHolder.GetInt(195536))
                    Dim Dlgres As DialogResult = App.DialogRunner.Run(App.FormRegistry.WorddocForm)
                Else
                    ' Activate only brings the existing form forward. Its options are not sent
                    ' again.
                    Dim scc As Boolean = App.ControlFocuser.Activate(App.FormRegistry.WorddocForm)
                End If
            End If
        Catch ex As Exception
            ' Logging comes first, followed by Finish, the message and Recover, in the same order
            ' as the other tagging handlers.
            App.ErrorLogger.LogException(ex)
            App.SessionState.Finish()
            Dim Exp As Exception = ex
            Dim DLGRES As DialogResult = App.MessageDisplayer.Display(App.ExceptionFormatter.FormatMessage(Exp))
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Identical to the tangible assets handler apart from configured values and the same two-entry
    ''' OpenArgs. The two handlers have to be kept in step by hand.
    ''' </summary>
    Public Sub AdditionalDetailsOfIntangibleAssetsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Click
        ' The same reuse check on SharedObject as in the other two tagging handlers. A loaded
        ' tagging form from any of them is brought forward here.
        If CType(App.FormRegistry.SharedObject, Frm_CstmTaggingWord) IsNot Nothing Then
            If App.FormShownChecker.IsLoaded(CType(App.FormRegistry.SharedObject, Frm_CstmTaggingWord)) Then
                Dim Result As Boolean
                Result = App.ControlFocuser.Activate(CType(App.FormRegistry.SharedObject, Frm_CstmTaggingWord))
                App.ControlRefresher2.RefreshControl(CType(App.FormRegistry.SharedObject, Frm_CstmTaggingWord))
                ' Returning here comes before Begin, so no session starts and nothing is fetched.
                Exit Sub
            End If
        End If

        ' The Try covers table creation, the remote query, the file write and every editor call.
        Try
            Dim DtFINcode As DataTable = App.DataTableFactory.CreateTable()
            ' Begin and the first ToStr use this handler's own configured integers, in the same
            ' order as the other tagging handlers.
            App.SessionState.Begin(App.ManifestKeyHolder.GetInt(195540), App.ManifestKeyHolder.GetInt(195544))
            App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321362), App.ManifestKeyHolder.GetInt(195548), App.ManifestKeyHolder.GetInt(195552))
            ' InitialiseConn runs before GetDataTable with the same ReportSubtitle, as in the
            ' other handlers.
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder3.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.UserName, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetAppPath(), App.ManifestKeyHolder.GetInt(195556))
            ' The string arguments to GetDataTable match those passed by the other two tagging
            ' handlers.
            _remoteServer.GetDataTable(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(321777), App.AppSettings.LastMessage, DtFINcode, App.ManifestDataHolder.GetString2(321615))

            ' The row count must equal this handler's configured value for the stored document to
            ' be opened.
            If App.RowCounter.Count(App.RowCollectionProvider.GetRows(DtFINcode)) = App.ManifestKeyHolder.GetInt(195560) Then
                ' The row index is configured separately from the expected count, so the two must
                ' agree for the row to exist.
                Dim DtRow As DataRow = App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(DtFINcode), App.ManifestKeyHolder.GetInt(195564))

                Dim ByteArry() As Byte
                Dim Srcpth As String
                Dim CallArgs() As Object
                Dim CopyBack() As Boolean
                ' This branch matches the same two type keys as the first branch of the other
                ' handlers.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(217046), App.ManifestKeyHolder.GetInt(195568) <> 0) = App.ManifestKeyHolder.GetInt(195572) Or App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(275037), App.ManifestKeyHolder.GetInt(195576) <> 0) = App.ManifestKeyHolder.GetInt(195580) Then
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321630), App.ManifestKeyHolder.GetInt(195584), App.ManifestKeyHolder.GetInt(195588))
                    ' The file path is built from the same expression as in the other handlers,
                    ' with a configured FileMode.
                    Dim Fls As FileStream = App.FileOpener.Open(App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(App.AppPaths2.GetAppPath(), App.ManifestDataHolder.GetString2(3019)), App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321669))), App.ManifestDataHolder.GetString2(156087))), CType(App.ManifestKeyHolder.GetInt(195592), FileMode))
                    Try
                        ByteArry = CType(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321684)), Byte())
                        ' The full byte array is written, starting at a configured offset into it.
                        App.FileWriter.Write(Fls, ByteArry, App.ManifestKeyHolder.GetInt(195596), ByteArry.Length)
                    Finally
                        ' The close in Finally releases the file before any cast or write
                        ' exception reaches the Catch.
                        App.FileCloser.Close(Fls)
                    End Try

                    ' Srcpth reuses the path expression, Base64 encoded and passed through
                    ' MapPath.
                    Srcpth = App.SessionState.MapPath(App.Base64Encoder.Encode(App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(App.AppPaths2.GetAppPath(), App.ManifestDataHolder.GetString2(3019)), App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321669))), App.ManifestDataHolder.GetString2(156087)))))

                    ' The new editor replaces SharedObject before its setup calls, so the reuse
                    ' check sees it on the next click.
                    App.FormRegistry.SharedObject = New Frm_CstmTaggingWord()
                    Dim InitArgs(App.ManifestKeyHolder.GetInt(195600) - 1) As Object
                    InitArgs(App.ManifestKeyHolder.GetInt(195604)) = App.FormRegistry.MainForm
                    App.LateMemberSetter.SetMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345287), InitArgs, Nothing, Nothing)
                    Dim OpenArgs(App.ManifestKeyHolder.GetInt(195608) - 1) As Object
                    OpenArgs(App.ManifestKeyHolder.GetInt(195612)) = App.ManifestKeyHolder.GetInt(195616)
                    ' The second OpenArgs value is configured, as in the tangible assets handler.
                    OpenArgs(App.ManifestKeyHolder.GetInt(195620)) = App.ManifestKeyHolder.GetInt(195624)
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345306), OpenArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(195628) <> 0)
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(82547), App.ManifestKeyHolder.GetInt(195632), App.ManifestKeyHolder.GetInt(195636))
                    ' The call with no arguments gets an array sized from a configured count.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(156918), New Object(App.ManifestKeyHolder.GetInt(195640) - 1) {}, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(195644) <> 0)
                    Dim LoadArgs(App.ManifestKeyHolder.GetInt(195648) - 1) As Object
                    LoadArgs(App.ManifestKeyHolder.GetInt(195652)) = Srcpth
                    LoadArgs(App.ManifestKeyHolder.GetInt(195656)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(26016))))
                    CallArgs = LoadArgs
                    Dim LoadCopyBack(App.ManifestKeyHolder.GetInt(195660) - 1) As Boolean
                    LoadCopyBack(App.ManifestKeyHolder.GetInt(195664)) = App.ManifestKeyHolder.GetInt(195668) <> 0
                    CopyBack = LoadCopyBack
                    ' The first load member is used here, together with the copy-back flags array.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345329), LoadArgs, Nothing, Nothing, LoadCopyBack, App.ManifestKeyHolder.GetInt(195672) <> 0)
                    If CopyBack(App.ManifestKeyHolder.GetInt(195676)) Then
                        ' On a True flag, Srcpth is replaced by the slot value converted to
                        ' String.
                        Srcpth = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(CallArgs(App.ManifestKeyHolder.GetInt(195680))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                    End If
                    ' Finish ends the session after the editor is loaded.
                    App.SessionState.Finish()

                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(275026), App.ManifestKeyHolder.GetInt(195684) <> 0) = App.ManifestKeyHolder.GetInt(195688) Or App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(275017), App.ManifestKeyHolder.GetInt(195692) <> 0) = App.ManifestKeyHolder.GetInt(195696) Or App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321913)))), App.ManifestDataHolder.GetString2(38302), App.ManifestKeyHolder.GetInt(195700) <> 0) = App.ManifestKeyHolder.GetInt(195704) Then
                    ' This branch handles the other three type keys with the same ToStr string
                    ' used before each file write.
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321630), App.ManifestKeyHolder.GetInt(195708), App.ManifestKeyHolder.GetInt(195712))
                    Dim DocFls As FileStream = App.FileOpener.Open(App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(App.AppPaths2.GetAppPath(), App.ManifestDataHolder.GetString2(3019)), App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321669))), App.ManifestDataHolder.GetString2(156087))), CType(App.ManifestKeyHolder.GetInt(195716), FileMode))
                    Dim DocArry() As Byte = CType(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321684)), Byte())
                    App.FileWriter.Write(DocFls, DocArry, App.ManifestKeyHolder.GetInt(195720), DocArry.Length)
                    App.FileCloser.Close(DocFls)
                    ' DocPth reuses the same path expression as the file just written.
                    Dim DocPth As String = App.SessionState.MapPath(App.Base64Encoder.Encode(App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(App.AppPaths2.GetAppPath(), App.ManifestDataHolder.GetString2(3019)), App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(321669))), App.ManifestDataHolder.GetString2(156087)))))

                    ' The new editor replaces SharedObject before any setup call.
                    App.FormRegistry.SharedObject = New Frm_CstmTaggingWord()
                    Dim InitArgs(App.ManifestKeyHolder.GetInt(195724) - 1) As Object
                    InitArgs(App.ManifestKeyHolder.GetInt(195728)) = App.FormRegistry.MainForm
                    App.LateMemberSetter.SetMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345287), InitArgs, Nothing, Nothing)
                    Dim OpenArgs(App.ManifestKeyHolder.GetInt(195732) - 1) As Object
                    OpenArgs(App.ManifestKeyHolder.GetInt(195736)) = App.ManifestKeyHolder.GetInt(195740)
                    ' As in this handler's first branch, two configured values fill OpenArgs.
                    OpenArgs(App.ManifestKeyHolder.GetInt(195744)) = App.ManifestKeyHolder.GetInt(195748)
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345306), OpenArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(195752) <> 0)
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(82547), App.ManifestKeyHolder.GetInt(195756), App.ManifestKeyHolder.GetInt(195760))
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(156918), New Object(App.ManifestKeyHolder.GetInt(195764) - 1) {}, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(195768) <> 0)
                    Dim LoadArgs(App.ManifestKeyHolder.GetInt(195772) - 1) As Object
                    LoadArgs(App.ManifestKeyHolder.GetInt(195776)) = DocPth
                    LoadArgs(App.ManifestKeyHolder.GetInt(195780)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(26016))))
                    CallArgs = LoadArgs
                    Dim LoadCopyBack(App.ManifestKeyHolder.GetInt(195784) - 1) As Boolean
                    LoadCopyBack(App.ManifestKeyHolder.GetInt(195788)) = App.ManifestKeyHolder.GetInt(195792) <> 0
                    CopyBack = LoadCopyBack
                    ' The second load member is used here, as in the other handlers' ElseIf
                    ' branch.
                    App.MemberInvoker.CallMember(App.FormRegistry.SharedObject, Nothing, App.ManifestDataHolder.GetString2(345350), LoadArgs, Nothing, Nothing, LoadCopyBack, App.ManifestKeyHolder.GetInt(195796) <> 0)
                    If CopyBack(App.ManifestKeyHolder.GetInt(195800)) Then
                        ' On a True flag, DocPth is replaced by the slot value converted to
                        ' String.
                        DocPth = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(CallArgs(App.ManifestKeyHolder.GetInt(195804))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                    End If
                    ' Finish runs once the editor is loaded.
                    App.SessionState.Finish()
                End If
            Else
                ' The session is ended before the word document form is created or activated.
                App.SessionState.Finish()
                ' There are three cases: create a form when none is registered, replace it when
                ' Check returns True, or activate the one held.
                If App.FormRegistry.WorddocForm Is Nothing Then
                    App.FormRegistry.WorddocForm = New Frm_worddoc()
                    App.FormRegistry.WorddocForm.sendoption(App.ManifestKeyHolder.GetInt(195808), App.ManifestKeyHolder.GetInt(195812))
                    Dim Dlgres As DialogResult = App.DialogRunner.Run(App.FormRegistry.WorddocForm)
                ElseIf App.FormOpenChecker.Check(App.FormRegistry.WorddocForm) Then
                    App.FormRegistry.WorddocForm = New Frm_worddoc()
                    App.FormRegistry.WorddocForm.sendoption(App.ManifestKeyHolder.GetInt(195816), App.ManifestKeyHolder.GetInt(195820))
                    Dim Dlgres As DialogResult = App.DialogRunner.Run(App.FormRegistry.WorddocForm)
                Else
                    ' Only activation happens here, with no new form and no further sendoption
                    ' call.
                    Dim scc As Boolean = App.ControlFocuser.Activate(App.FormRegistry.WorddocForm)
                End If
            End If
        Catch ex As Exception
            ' The exception is logged first, then Finish, the message and Recover run, and the
            ' click returns normally.
            App.ErrorLogger.LogException(ex)
            App.SessionState.Finish()
            Dim Exp As Exception = ex
            Dim DLGRES As DialogResult = App.MessageDisplayer.Display(App.ExceptionFormatter.FormatMessage(Exp))
            App.ErrorHandler.Recover()
        End Try
    End Sub

End Class
