' Turns pasted lines of text into a colour-coded HTML report in WebBrowser1, fills the grid dgr,
' and turns clicks on numeric tokens into lookups against one table of the shared ds_AllTables
' dataset. Pressing Ctrl+V in the grid or the browser sends the clipboard lines to FillListView,
' which rebuilds the filtered table dvAllTables and the exclusion list, then has getSequenceNumber
' turn each line into one HTML fragment. Link clicks inside the browser reach
' WebBrowser1_Navigating, which looks up the clicked token in dvAllTables and shows a message, a
' context menu or the shared node-selection form. For this reason FillListView must have run
' before any link is clicked, because dvAllTables is only filled there.
Imports System.Windows.Forms.Keys
Public Class frm_ErrorLocator
    ''' <summary>
    ''' Holds tokens that are never treated as lookup keys; rowFileNamePosition rebuilds it on every
    ''' FillListView call, and both token filters test against it.
    ''' </summary>
    Dim rowNotePosition As ArrayList = New ArrayList
    Dim caratPosition As Integer = 111
    ''' <summary>
    ''' HTML buffer for the report; FillListView replaces it on each paste, so fragments from an
    ''' earlier paste never carry over.
    ''' </summary>
    Dim strFileContent As System.Text.StringBuilder
    ''' <summary>
    ''' Filtered projection of the shared table, reused by getSequenceNumber and by link clicks, so
    ''' lookups see only the rows and five columns kept at paste time.
    ''' </summary>
    Dim dvAllTables As DataTable
    ''' <summary>
    ''' Set by getSequenceNumber for each matched token and read when the next link markup is built.
    ''' </summary>
    Dim strFilePath As String = ""
    ''' <summary>
    ''' Re-entrancy guard for WebBrowser1_Navigating: while it is True, further navigation events
    ''' are logged but not handled.
    ''' </summary>
    Dim flgLoadNavigate As Boolean = False
    ''' <summary>
    ''' Flips between 0 and 1 on each getSequenceNumber call, so consecutive report lines get
    ''' alternating wrappers.
    ''' </summary>
    Dim dctrIFRS As Decimal = 0

#Region "  Global/Class Variables"
#Region "  Contructor "
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub
#End Region
#End Region

#Region "  Control Event  "
    Private Sub frm_ErrorLocator_KeyDown(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form from any focused control only if the form receives key events
        ' before its children.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub dgr_KeyDown(ByVal sender As System.Object, _
                            ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgr.KeyDown
        ' And works on Booleans here because = binds tighter, so both Ctrl and V must be down.
        If e.Control And e.KeyCode = Keys.V Then
            Dim strFilePath() As String
            ' Clipboard text is split on carriage returns only, so any line feeds stay at the
            ' start of later lines until Trim and the checks in FillListView deal with them; the
            ' local array shadows the class field of the same name.
            strFilePath = AppHelpers.SessionState.Clean(Clipboard.GetText).Split(Chr(13))
            If strFilePath.Count > 0 Then
                ' The paste counts only when the last line, trimmed, ends with the expected
                ' suffix; any other clipboard content is ignored.
                If Trim(strFilePath(strFilePath.Length - 1)).EndsWith(AppHelpers.ManifestDataHolder.GetString2(81612)) Then
                    FillListView(strFilePath)
                End If

            End If
        End If
    End Sub

    Private Sub dgr_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgr.MouseDoubleClick
        If dgr.CurrentCell IsNot Nothing Then
            Dim aryNuNum() As String
            ' Splits the clicked cell on five delimiters; the split options come from EnumLookup,
            ' so whether empty pieces are kept depends on that value.
            aryNuNum = AppHelpers.SessionState.Clean(dgr.CurrentCell.Value).Split(New String() {AppHelpers.ManifestDataHolder.GetString2(4552), AppHelpers.ManifestDataHolder.GetString2(4555), AppHelpers.ManifestDataHolder.GetString2(26361), AppHelpers.ManifestDataHolder.GetString2(26358), AppHelpers.ManifestDataHolder.GetString2(12688)}, CType(AppHelpers.EnumLookup.GetInt(76768), StringSplitOptions))
            ' Keeps a token only if it is long enough, starts with a numeric prefix, is not in the
            ' exclusion list and does not contain one more delimiter, so plain words and reserved
            ' entries never reach the lookup.
            Dim aryFrmAndToRowNum = From herea In aryNuNum
                                    Where (herea.Length < AppHelpers.EnumLookup.GetInt(77104)) = False And IsNumeric(Strings.Left(herea, AppHelpers.EnumLookup.GetInt(77112))) And rowNotePosition.Contains(herea) = False And herea.Contains(AppHelpers.ManifestDataHolder.GetString2(59025)) = False
                                    Select herea
            aryNuNum = aryFrmAndToRowNum.ToArray
            ' Stops at the first token that has a match, so a cell holding several valid keys
            ' shows only one message.
            For Each RowInfo In aryNuNum
                ' Queries the full dataset table here, not dvAllTables, so a double-click works
                ' even before any paste has built the filtered view.
                Dim dWhere = AppHelpers.FormRegistry.LicenseConfig.ds_AllTables.Tables(AppHelpers.ManifestDataHolder.GetString2(36402)).Select(AppHelpers.ManifestDataHolder.GetString2(28307) & AppHelpers.SessionState.ToStr(RowInfo) & AppHelpers.ManifestDataHolder.GetString2(12688))
                If dWhere.Length > 0 Then
                    AppHelpers.SessionState.ShowMessage(Convert.ToString(dWhere(0)(AppHelpers.ManifestDataHolder.GetString2(26016))))
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Public Sub FillListView(ByVal ss() As String)
        Try

            ' Logs entry through ShowError; the same channel reports the end of the work and any
            ' failure below.
            AppHelpers.SessionState.ShowError("Fill List View in Error Locator is called")
            ' Builds dvAllTables from the shared table with a fixed filter and row state, keeping
            ' five columns; the distinct flag of ToTable comes from EnumLookup, so duplicate rows
            ' are merged only when that value is non-zero.
            dvAllTables = New DataView(AppHelpers.FormRegistry.LicenseConfig.ds_AllTables.Tables(AppHelpers.ManifestDataHolder.GetString2(36402)), AppHelpers.ManifestDataHolder.GetString2(79348), "", CType(AppHelpers.EnumLookup.GetInt(75840), DataViewRowState)).ToTable(AppHelpers.EnumLookup.GetInt(75844) <> 0, AppHelpers.ManifestDataHolder.GetString2(26016), AppHelpers.ManifestDataHolder.GetString2(27604), AppHelpers.ManifestDataHolder.GetString2(79502), AppHelpers.ManifestDataHolder.GetString2(79519), AppHelpers.ManifestDataHolder.GetString2(21113))
            strFileContent = New System.Text.StringBuilder

            ' Must run before getSequenceNumber, because its token filter reads rowNotePosition.
            rowFileNamePosition()

            ' Reset from EnumLookup on each paste; nothing else in this class reads the value.
            caratPosition = AppHelpers.EnumLookup.GetInt(75872)
            ' Header markup goes first so every line fragment appended below sits inside it; the
            ' closing tags are added after the loop.
            strFileContent.AppendLine(AppHelpers.ManifestDataHolder.GetString2(79536))
            ' When no lines are given, the grid keeps its old rows but the browser still gets an
            ' empty report.
            If ss IsNot Nothing Then
                '-- Load DataGrid with files from the directory into the first column
                dgr.Rows.Clear()
                For i As Integer = 0 To ss.Length - 1
                    ' Lines without the marker are skipped entirely, and so are lines whose text
                    ' before the marker is not an existing file, so only real file references
                    ' produce grid rows and report fragments.
                    If Trim(ss(i)).Contains(AppHelpers.ManifestDataHolder.GetString2(43345)) Then
                        ' IndexOf runs on the untrimmed line, so leading spaces become part of the
                        ' substring and are then removed by Trim before the file check.
                        If IO.File.Exists(Trim(ss(i).Substring(0, ss(i).IndexOf(AppHelpers.ManifestDataHolder.GetString2(43345))))) Then
                            dgr.Rows.Add(Trim(ss(i)))

                            ' getSequenceNumber has no declared return type and so returns Object,
                            ' hence the CStr; each call also flips dctrIFRS.
                            strFileContent.Append(CStr(getSequenceNumber(ss(i))))
                        End If
                    End If
                Next
            End If
            strFileContent.Append("</body></html>")
            ' Setting DocumentText starts a browser navigation, which also passes through
            ' WebBrowser1_Navigating.
            WebBrowser1.DocumentText = strFileContent.ToString
            AppHelpers.SessionState.ShowError("filling done for listView in Error locator")
        Catch ex As Exception
            ' Any failure, such as a missing table, is reported and the form stays as it was at
            ' that point.
            AppHelpers.SessionState.ShowError("Error Locatoer fill listview -" & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Builds one HTML fragment for a pasted line: it picks a colour, escapes markup, wraps each
    ''' known numeric token in link markup, then splits the line at the marker into a note part and
    ''' a remainder. For example, the first call turns dctrIFRS from 0 to 1 and uses the first
    ''' wrapper, the second turns it back to 0 and uses the second, and so on.
    ''' </summary>
    Private Function getSequenceNumber(ByVal strFile As String)
        If dctrIFRS = 1 Then dctrIFRS = 0 Else dctrIFRS = 1
        ' Red is the default, so a line that matches none of the three tests below stays Red.
        Dim strPath As String = "Red"
        ' Tests run in order, so a line holding both the Original and the Current value is Red,
        ' and one holding only Current is Blue.
        If strFile.Contains(AppHelpers.AppSettings.Original) Or strFile.ToLower.Contains(AppHelpers.ManifestDataHolder.GetString2(80621)) Then
            strPath = "Red"
        ElseIf strFile.Contains(AppHelpers.AppSettings.Current) Or strFile.ToLower.Contains(AppHelpers.ManifestDataHolder.GetString2(80646)) Then
            strPath = "Blue"
        ElseIf strFile.Contains(AppHelpers.AppSettings.ElapsedSeconds) Then
            strPath = "Green"
        End If
        ' Markup characters in the pasted text are shown as literal text in the report.
        strFile = strFile.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;")
        ' Tokens are taken from the escaped text, so a split on any delimiter also cuts the entity
        ' text produced above.
        Dim strHref As String = AppHelpers.SessionState.Clean(strFile)
        Dim aryRights() As String = {AppHelpers.ManifestDataHolder.GetString2(4552), AppHelpers.ManifestDataHolder.GetString2(4555), AppHelpers.ManifestDataHolder.GetString2(26361), AppHelpers.ManifestDataHolder.GetString2(26358), AppHelpers.ManifestDataHolder.GetString2(12688), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.ManifestDataHolder.GetString2(80676), AppHelpers.ManifestDataHolder.GetString2(80679), AppHelpers.ManifestDataHolder.GetString2(43345), AppHelpers.ManifestDataHolder.GetString2(80682)}
        ' Splits on ten delimiters, which are the five used for double-clicks plus five more, and
        ' applies the same length, numeric-prefix and exclusion tests; the lengths here come from
        ' separate EnumLookup entries.
        Dim aryFrmAndToRowNum = From herea In strHref.Split(aryRights, CType(AppHelpers.EnumLookup.GetInt(75944), StringSplitOptions))
                                Where (herea.Length < AppHelpers.EnumLookup.GetInt(77088)) = False And IsNumeric(Strings.Left(herea, AppHelpers.EnumLookup.GetInt(77096))) And rowNotePosition.Contains(herea) = False
                                Select herea
        Dim strNote As String
        Dim aryNuNum() As String = aryFrmAndToRowNum.ToArray
        For Each RowInfo As String In aryNuNum
            ' Tokens without a row in dvAllTables are left as plain text in the fragment.
            Dim dWhere() As DataRow = dvAllTables.Select(AppHelpers.ManifestDataHolder.GetString2(28307) & AppHelpers.SessionState.ToStr(RowInfo) & AppHelpers.ManifestDataHolder.GetString2(12688))
            If dWhere.Length > 0 Then
                ' Chooses the link target from two columns of the matched row: the first column
                ' wins, the second is tested next, and the third string is the fallback.
                If AppHelpers.SessionState.Clean(dWhere(0)(AppHelpers.ManifestDataHolder.GetString2(79502))) = AppHelpers.ManifestDataHolder.GetString2(80685) Then
                    strFilePath = AppHelpers.ManifestDataHolder.GetString2(80726)
                ElseIf AppHelpers.SessionState.Clean(dWhere(0)(AppHelpers.ManifestDataHolder.GetString2(79519))) = AppHelpers.ManifestDataHolder.GetString2(80743) Then
                    strFilePath = AppHelpers.ManifestDataHolder.GetString2(80786)
                Else
                    strFilePath = AppHelpers.ManifestDataHolder.GetString2(80807)
                End If
                ' Each Replace swaps the token enclosed by one particular pair of delimiters for
                ' link markup carrying the line colour, the token and the chosen target; different
                ' pairs get different opening and closing strings, so the delimiters around the
                ' token are replaced by the matching ones in the markup.
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(4552) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(4552), AppHelpers.ManifestDataHolder.GetString2(80826) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80913))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(12688) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(12688), AppHelpers.ManifestDataHolder.GetString2(80946) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80969))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(4555) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(4555), AppHelpers.ManifestDataHolder.GetString2(81002) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(81025))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(26358) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(4555), AppHelpers.ManifestDataHolder.GetString2(81058) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(81025))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(4555) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(26361), AppHelpers.ManifestDataHolder.GetString2(81002) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(81081))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(26358) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(26361), AppHelpers.ManifestDataHolder.GetString2(81058) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(81081))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(4552) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(4555), AppHelpers.ManifestDataHolder.GetString2(80826) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(81025))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(4555) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(4552), AppHelpers.ManifestDataHolder.GetString2(81002) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80913))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(26358) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(4552), AppHelpers.ManifestDataHolder.GetString2(81058) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80913))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(4552) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(26361), AppHelpers.ManifestDataHolder.GetString2(80826) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(81081))
                ' These later pairs use delimiters that only getSequenceNumber splits on, so such
                ' tokens become links in the report even though a double-click would never pick
                ' them.
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(59025) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.ManifestDataHolder.GetString2(81114) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(81137))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(59025) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(4552), AppHelpers.ManifestDataHolder.GetString2(81114) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80913))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(80676) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(12688), AppHelpers.ManifestDataHolder.GetString2(81170) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80969))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(4552) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80676), AppHelpers.ManifestDataHolder.GetString2(80826) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(81193))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(80679) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(4552), AppHelpers.ManifestDataHolder.GetString2(81226) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80913))
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(80682) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(4552), AppHelpers.ManifestDataHolder.GetString2(81249) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80913))
                ' The token directly before the marker gets its own markup, which is why the
                ' marker is among the split delimiters.
                strFile = strFile.Replace(AppHelpers.ManifestDataHolder.GetString2(4552) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(43345), AppHelpers.ManifestDataHolder.GetString2(81272) & strPath & AppHelpers.ManifestDataHolder.GetString2(7066) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(80849) & strFilePath & AppHelpers.ManifestDataHolder.GetString2(80890) & RowInfo & AppHelpers.ManifestDataHolder.GetString2(81293))
            End If
        Next
        ' The note part runs from the start to the marker plus an EnumLookup offset, and the
        ' remainder starts at the marker plus a second offset; IndexOf is taken again because the
        ' replacements above may have moved the marker.
        strNote = strFile.Substring(0, strFile.IndexOf(AppHelpers.ManifestDataHolder.GetString2(43345)) + AppHelpers.EnumLookup.GetInt(76660))
        strFile = strFile.Substring(strFile.IndexOf(AppHelpers.ManifestDataHolder.GetString2(43345)) + AppHelpers.EnumLookup.GetInt(76664))
        ' The value of dctrIFRS set at the top of this call picks the wrapper, which gives
        ' consecutive lines alternating outer markup.
        If dctrIFRS = 1 Then
            getSequenceNumber = AppHelpers.ManifestDataHolder.GetString2(81326) & strNote & AppHelpers.ManifestDataHolder.GetString2(81435) & strFile & AppHelpers.ManifestDataHolder.GetString2(81480)
        Else
            getSequenceNumber = AppHelpers.ManifestDataHolder.GetString2(81501) & strNote & AppHelpers.ManifestDataHolder.GetString2(81435) & strFile & AppHelpers.ManifestDataHolder.GetString2(81480)
        End If
    End Function
    ''' <summary>
    ''' Handles Shown rather than Load, so the window handle exists when it is passed to
    ''' SetForegroundWindow.
    ''' </summary>
    Private Sub ErrorLocatoe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Script errors in the generated page are suppressed so no dialogs come up while the
            ' report is shown.
            WebBrowser1.ScriptErrorsSuppressed = True
            Dim hwnd1 As IntPtr = Me.Handle()
            Dim Result As Integer = Interop.SetForegroundWindow(hwnd1)
        Catch ex As Exception
            AppHelpers.SessionState.ShowError("Error Locator load - " & ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Builds a context menu for one clicked key: it filters the shared table by the key, then adds
    ''' one top-level item for each row of the first kept column. addTextBlockMDMenuItems fills the
    ''' sub-items of each.
    ''' </summary>
    Private Sub addReportElementMenuItems(ByVal strNote As String)
        Try

            Dim dv As DataView = New DataView(AppHelpers.FormRegistry.LicenseConfig.ds_AllTables.Tables(AppHelpers.ManifestDataHolder.GetString2(36402)), AppHelpers.ManifestDataHolder.GetString2(28307) & AppHelpers.SessionState.ToStr(strNote) & AppHelpers.ManifestDataHolder.GetString2(12688), "", CType(AppHelpers.EnumLookup.GetInt(76792), DataViewRowState))
            ' Keeps five columns, and the distinct flag again comes from EnumLookup; dt1 is passed
            ' down so sub-items can be matched without querying the dataset again.
            Dim dt1 As DataTable = dv.ToTable(AppHelpers.EnumLookup.GetInt(76796) <> 0, AppHelpers.ManifestDataHolder.GetString2(81672), AppHelpers.ManifestDataHolder.GetString2(81691), AppHelpers.ManifestDataHolder.GetString2(81708), AppHelpers.ManifestDataHolder.GetString2(21130), AppHelpers.ManifestDataHolder.GetString2(26016))
            ' No matching rows means no menu at all.
            If dt1.Rows.Count > 0 Then
                Dim mnux As ContextMenuStrip = New ContextMenuStrip
                Dim dv1 As DataView = New DataView(dt1, "", "", CType(AppHelpers.EnumLookup.GetInt(76828), DataViewRowState))
                ' Reduces dt1 to its first column, so the number of top-level items depends on
                ' whether that ToTable call merges duplicates.
                Dim dt2 As DataTable = dv1.ToTable(AppHelpers.EnumLookup.GetInt(76832) <> 0, AppHelpers.ManifestDataHolder.GetString2(81672))
                For itr = 0 To dt2.Rows.Count - 1
                    Dim itm As ToolStripMenuItem = mnux.Items.Add(dt2.Rows(itr)(AppHelpers.ManifestDataHolder.GetString2(81672)))
                    addTextBlockMDMenuItems(itm, dt1)
                Next
                ' Show is called without a position or owner, so where the menu opens is left to
                ' the ContextMenuStrip defaults.
                mnux.Show()
            End If
        Catch ex As Exception
        End Try

    End Sub
    Private Sub MItem_Click(ByVal obj As Object, ByVal e As EventArgs)
        ' Reads a property of the clicked item by name through late binding and shows its text;
        ' this works for any item type that has that property.
        AppHelpers.SessionState.ShowMessage(Convert.ToString(CallByName(obj, AppHelpers.ManifestDataHolder.GetString2(81721), CallType.Get)))
    End Sub
    ''' <summary>
    ''' Fills the sub-items of one menu item, first from dt and, only when dt has no matching row,
    ''' from the full dataset table. Each sub-item gets a tooltip from the same column that the
    ''' other lookups show in messages.
    ''' </summary>
    Private Sub addTextBlockMDMenuItems(ByVal MenuItem As ToolStripMenuItem, _
                                        ByVal dt As DataTable)

        ' The menu text is passed through ToStr before it goes into the filter expression.
        Dim dr() As DataRow = dt.Select(AppHelpers.ManifestDataHolder.GetString2(27712) & AppHelpers.SessionState.ToStr(MenuItem.Text) & AppHelpers.ManifestDataHolder.GetString2(12688))
        If dr.Length > 0 Then
            For itr = 0 To dr.Length - 1
                Dim oItem As ToolStripItem = MenuItem.DropDownItems.Add(dr(itr)(AppHelpers.ManifestDataHolder.GetString2(81728)).ToString, Nothing, AddressOf MItem_Click)
                MenuItem.DropDownItems(MenuItem.DropDownItems.Count - 1).ToolTipText = dr(itr)(AppHelpers.ManifestDataHolder.GetString2(26016)).ToString
            Next
            ' Exit Sub stops the fallback query from adding a second set of items.
            Exit Sub
        End If

        ' The fallback reads dt.Rows(0); this is only reached from addReportElementMenuItems after
        ' it checked that dt1 has rows, so the row exists.
        dr = AppHelpers.FormRegistry.LicenseConfig.ds_AllTables.Tables(AppHelpers.ManifestDataHolder.GetString2(36402)).Select(AppHelpers.ManifestDataHolder.GetString2(27712) & AppHelpers.SessionState.ToStr(MenuItem.Text) & AppHelpers.ManifestDataHolder.GetString2(81745) & dt.Rows(0)(AppHelpers.ManifestDataHolder.GetString2(21130)).ToString & AppHelpers.ManifestDataHolder.GetString2(81778))
        For itr = 0 To dr.Length - 1
            ' Sub-item text comes from a different column than in the first branch, but the click
            ' handler and the tooltip column are the same.
            Dim OItem As ToolStripItem = MenuItem.DropDownItems.Add(dr(itr)(AppHelpers.ManifestDataHolder.GetString2(81815)).ToString, Nothing, AddressOf MItem_Click)
            MenuItem.DropDownItems(MenuItem.DropDownItems.Count - 1).ToolTipText = dr(itr)(AppHelpers.ManifestDataHolder.GetString2(26016)).ToString
        Next

    End Sub


    ''' <summary>
    ''' Treats every browser navigation apart from one fixed address as a link click: it cancels the
    ''' navigation, takes the key from the URI and reacts according to how many rows match. The flag
    ''' makes one click be handled once, even if something started here causes another navigation
    ''' event.
    ''' </summary>
    Private Sub WebBrowser1_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating


        AppHelpers.SessionState.ShowError("Navigated Event Occured at WebBrowser  in Error Locatoer " & CStr(flgLoadNavigate) & ":" & e.Url.ToString)


        If Not flgLoadNavigate Then
            flgLoadNavigate = True
            AppHelpers.SessionState.ShowError("Navigated Event Occured at WebBrowser  after setting flgLoadNavigate so false - in error Locatoer " & CStr(flgLoadNavigate) & ":" & e.Url.AbsoluteUri)
            ' Only the address compared here may load normally; every other URI is cancelled
            ' before any lookup.
            If e.Url.AbsoluteUri <> AppHelpers.ManifestDataHolder.GetString2(81911) Then
                e.Cancel = True

                ' Both the key and the OutputFolder value come from fixed positions in the URI
                ' given by EnumLookup, so a URI shorter than those positions makes Substring throw
                ' ArgumentOutOfRangeException.
                Dim url As String = e.Url.AbsoluteUri.Substring(AppHelpers.EnumLookup.GetInt(76964))
                ' Writes into the shared AppSettings.OutputFolder, so other forms that read it see
                ' the value of the last link clicked.
                AppHelpers.AppSettings.OutputFolder = e.Url.AbsoluteUri.Substring(AppHelpers.EnumLookup.GetInt(76968), AppHelpers.EnumLookup.GetInt(76972))
                AppHelpers.SessionState.ShowError(AppHelpers.ManifestDataHolder.GetString2(81922) & url)
                Dim dWhere() As DataRow
                ' For one report kind the query adds an extra condition, so fewer rows may match
                ' than with the plain key filter.
                If AppHelpers.AppSettings.ReportKind = AppHelpers.ManifestDataHolder.GetString2(75928) Then
                    dWhere = dvAllTables.Select(AppHelpers.ManifestDataHolder.GetString2(28307) & AppHelpers.SessionState.ToStr(url) & AppHelpers.ManifestDataHolder.GetString2(81953) & AppHelpers.SessionState.ToStr2(AppHelpers.ManifestDataHolder.GetString2(82006)) & AppHelpers.ManifestDataHolder.GetString2(14665))
                Else
                    dWhere = dvAllTables.Select(AppHelpers.ManifestDataHolder.GetString2(28307) & AppHelpers.SessionState.ToStr(url) & AppHelpers.ManifestDataHolder.GetString2(12688))
                End If
                ' The guard is cleared before each early exit; leaving it True would make the
                ' handler ignore all later clicks.
                If dWhere.Length = 0 Then
                    flgLoadNavigate = False
                    Exit Sub
                End If
                ' One match shows its text directly; two or more go to the menu or to the
                ' node-selection form below.
                If dWhere.Length = 1 Then
                    AppHelpers.SessionState.ShowMessage(Convert.ToString(dWhere(0)(AppHelpers.ManifestDataHolder.GetString2(26016))))
                Else

                    ' For that report kind, a key containing the given text gets the context menu
                    ' instead of the node form.
                    If AppHelpers.AppSettings.ReportKind = AppHelpers.ManifestDataHolder.GetString2(75928) And url.Contains(AppHelpers.ManifestDataHolder.GetString2(81708)) Then
                        addReportElementMenuItems(url)
                        flgLoadNavigate = False
                        Exit Sub
                    End If
                    ' One instance of the node form is shared through FormRegistry: a new one is
                    ' created only when none exists or the existing one is hidden, otherwise the
                    ' visible one gets the new data.
                    If AppHelpers.FormRegistry.NewSelectNodeNew2017Form Is Nothing OrElse Not AppHelpers.FormRegistry.NewSelectNodeNew2017Form.Visible Then
                        AppHelpers.FormRegistry.NewSelectNodeNew2017Form = New Frm_NewSelectNodeNew2017
                        ' The node form receives the whole dataset plus the second kept column of
                        ' the first matching row, so with several matches the first row decides
                        ' what it shows.
                        AppHelpers.FormRegistry.NewSelectNodeNew2017Form.SendOption(AppHelpers.FormRegistry.LicenseConfig.ds_AllTables, CStr(dWhere(0)(AppHelpers.ManifestDataHolder.GetString2(27604))), AppHelpers.FormRegistry.LicenseConfig.ds_AllTables.Tables(AppHelpers.EnumLookup.GetInt(77032)), AppHelpers.EnumLookup.GetInt(77036) <> 0, AppHelpers.EnumLookup.GetInt(77040))
                        AppHelpers.FormRegistry.NewSelectNodeNew2017Form.Show()
                        Dim hwnd1 As IntPtr = AppHelpers.FormRegistry.NewSelectNodeNew2017Form.Handle
                        Dim Result As Integer = Interop.SetForegroundWindow(hwnd1)
                    Else
                        ' The visible form is updated in place, then focused, refreshed and
                        ' brought to the front so the user sees the new selection.
                        AppHelpers.FormRegistry.NewSelectNodeNew2017Form.SendOption(AppHelpers.FormRegistry.LicenseConfig.ds_AllTables, CStr(dWhere(0)(AppHelpers.ManifestDataHolder.GetString2(27604))), AppHelpers.FormRegistry.LicenseConfig.ds_AllTables.Tables(AppHelpers.EnumLookup.GetInt(77048)), AppHelpers.EnumLookup.GetInt(77052) <> 0, AppHelpers.EnumLookup.GetInt(77056))
                        Dim st As Boolean = AppHelpers.FormRegistry.NewSelectNodeNew2017Form.Focus()
                        AppHelpers.FormRegistry.NewSelectNodeNew2017Form.Refresh()
                        Dim hwnd1 As IntPtr = AppHelpers.FormRegistry.NewSelectNodeNew2017Form.Handle
                        Dim Result As Integer = Interop.SetForegroundWindow(hwnd1)
                    End If

                End If
            End If

            ' Cleared after a full pass, including when the URI was the allowed address, so the
            ' next click is handled.
            flgLoadNavigate = False
            AppHelpers.SessionState.ShowError("  " & CStr(flgLoadNavigate))

        End If
    End Sub

    ''' <summary>
    ''' Gives the browser the same Ctrl+V handling as the grid, since key presses inside the browser
    ''' do not reach dgr_KeyDown.
    ''' </summary>
    Private Sub ErrorLocatoe_PrintKey(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles WebBrowser1.PreviewKeyDown
        If e.Control And e.KeyCode = Keys.V Then
            Dim strFilePath() As String

            strFilePath = AppHelpers.SessionState.Clean(Clipboard.GetText).Split(Chr(13))
            If strFilePath.Count > 0 Then
                If Trim(strFilePath(strFilePath.Length - 1)).EndsWith(AppHelpers.ManifestDataHolder.GetString2(81612)) Then
                    FillListView(strFilePath)
                End If

            End If
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        AppHelpers.SessionState.OpenLink(AppHelpers.ManifestDataHolder.GetString2(21589))
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the exclusion list with eight entries: two fixed texts and six made by joining each
    ''' of two prefixes to the Original, Current and ElapsedSeconds settings. Because it reads those
    ''' settings at call time, it must run on each paste so the list follows their present values.
    ''' </summary>
    Private Sub rowFileNamePosition()
        rowNotePosition = New ArrayList
        ' Add returns each entry's index, so the list stays in the order of insertion.
        Dim locNuPstn As Integer = rowNotePosition.Add("AllNuNa")
        Dim locNuPstnOld As Integer = rowNotePosition.Add("OldNuNa")
        Dim locIfrsPstn As Integer = rowNotePosition.Add(AppHelpers.ManifestDataHolder.GetString2(3179) & AppHelpers.AppSettings.Original)
        Dim locIfrsPstnOld As Integer = rowNotePosition.Add(AppHelpers.ManifestDataHolder.GetString2(3176) & AppHelpers.AppSettings.Original)
        Dim locIfrsPstnRow As Integer = rowNotePosition.Add(AppHelpers.ManifestDataHolder.GetString2(3179) & AppHelpers.AppSettings.Current)
        Dim locIfrsPstnOldRow As Integer = rowNotePosition.Add(AppHelpers.ManifestDataHolder.GetString2(3176) & AppHelpers.AppSettings.Current)
        Dim locIfrsPstnNt As Integer = rowNotePosition.Add(AppHelpers.ManifestDataHolder.GetString2(3179) & AppHelpers.AppSettings.ElapsedSeconds)
        Dim locIfrsPstnOldNt As Integer = rowNotePosition.Add(AppHelpers.ManifestDataHolder.GetString2(3176) & AppHelpers.AppSettings.ElapsedSeconds)
    End Sub

End Class
