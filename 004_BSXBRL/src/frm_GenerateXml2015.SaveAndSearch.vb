' Drives the XML generation form. On load, a one-shot timer runs LoadFormData on the UI thread; it
' loads settings, data and dates in a fixed order, reporting progress between steps, then clears
' the taxonomy tree and starts bkw_FillTree to refill it. Button3 validates dates, builds the
' report rows and writes each row to _remoteServer as a component command, plus a history command
' when the row carries a history value. It then picks IndentLevel and TabWidth from
' AppSettings.ItemCount before syncing and exporting. AppSettings also carries IsAutoSave and
' TemplateName, which ShowSelectNodeDialog reads and resets after the node dialog closes.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_GenerateXml2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parameterless delegate that the timer tick uses to hand LoadFormData to Invoke or
    ''' BeginInvoke.
    ''' </summary>
    Public Delegate Sub DoProcess()

    ''' <summary>
    ''' Generates and exports the report. Hidden columns are switched off first, so a run that ends
    ''' early leaves them off; an early end comes from invalid dates, a missing period name or an
    ''' exception, and only the two export branches turn them back on.
    ''' </summary>
    Public Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ExportBuffers.ShowHiddenColumns = False
        Dim strConnection As String
        Dim strDataPath As Object
        Dim cmd_RmsComp, cmd_RmsHist As OleDbCommand
        Try
            If ValidateDates() = False Then
                Return
            End If

            BuildXmlRows()

            ' The period name becomes the report path. Without one, the user is told and nothing
            ' is written to the server.
            If PeriodName <> "" Then
                ReportStateOne.ReportPath = PeriodName
            Else
                Dim dtrsltV As System.Windows.Forms.DialogResult
                dtrsltV = MessageDisplayer.ShowMessage(ManifestDataHolder.GetString2(619198))
                Return
            End If

            strConnection = FilterBuilder2.BuildFilter(AppSettings.ConnectionString, ManifestDataHolder.GetString2(3019), AppSettings.UserName, ManifestDataHolder.GetString2(223549))
            ' If gives an empty string when BuildFilter returns Nothing, so the later
            ' CStr(strDataPath) always has a string to pass.
            strDataPath = If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(57823), strConnection), "")

            cmd_RmsComp = CommandFactory.GetCommand()
            cmd_RmsHist = CommandFactory.GetCommand()

            ' Each row of ReportRows is an ArrayList read by position. Fresh commands are made per
            ' row so AddWithValue parameters do not pile up from earlier rows. OleDb parameters
            ' are positional, so the order of the AddWithValue calls must match the placeholders
            ' in the command text.
            For Each rms_rh As ArrayList In ReportRows
                cmd_RmsComp = CommandFactory.GetCommand()
                cmd_RmsHist = CommandFactory.GetCommand()

                cmd_RmsComp.CommandText = ManifestDataHolder.GetString2(619305)
                Dim prmComp1 As OleDbParameter = cmd_RmsComp.Parameters.AddWithValue(ManifestDataHolder.GetString2(131084), CStr(rms_rh(ManifestKeyHolder.GetInt(582752))))
                Dim prmComp2 As OleDbParameter = cmd_RmsComp.Parameters.AddWithValue(ManifestDataHolder.GetString2(131124), CStr(rms_rh(ManifestKeyHolder.GetInt(582756))))
                ' The connection is reinitialised before every component write, against a target
                ' built from ReportFileName and UserName rather than the data path used for
                ' history writes.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(582760))
                ' When the affected-count and LastMessage test does not pass, LastMessage is
                ' shown, but the loop still goes on to the next row.
                If Not (IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd_RmsComp.CommandText, AppSettings.LastMessage, SessionState.vOneTime(cmd_RmsComp))) > ManifestKeyHolder.GetInt(582764) Or App.StringComparer.CompareString(CStr(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(582768) <> 0) = ManifestKeyHolder.GetInt(582772)) Then
                    Dim dtrslt As System.Windows.Forms.DialogResult = MessageDisplayer.ShowMessage(AppSettings.LastMessage)
                End If

                ' An empty history field means only the tree node is looked up. Otherwise the
                ' history record is written through the strDataPath connection, and the node is
                ' looked up only when ResultChecker accepts the write result.
                If CStr(SessionState.Clean(rms_rh(ManifestKeyHolder.GetInt(582776)))) = "" Then
                    Dim nodeFound As TreeGridNode = FindTaxonomyNode(CStr(rms_rh(ManifestKeyHolder.GetInt(582784))), CStr(rms_rh(ManifestKeyHolder.GetInt(582788))), CStr(rms_rh(ManifestKeyHolder.GetInt(582792))))
                Else
                    cmd_RmsHist.CommandText = ManifestDataHolder.GetString2(469474)
                    Dim prmHist1 As OleDbParameter = cmd_RmsHist.Parameters.AddWithValue(ManifestDataHolder.GetString2(131084), CStr(rms_rh(ManifestKeyHolder.GetInt(582796))))
                    Dim prmHist2 As OleDbParameter = cmd_RmsHist.Parameters.AddWithValue(ManifestDataHolder.GetString2(37926), CStr(rms_rh(ManifestKeyHolder.GetInt(582800))))
                    Dim prmHist3 As OleDbParameter = cmd_RmsHist.Parameters.AddWithValue(ManifestDataHolder.GetString2(131124), CStr(rms_rh(ManifestKeyHolder.GetInt(582804))))

                    _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, CStr(strDataPath), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(582808))
                    If ResultChecker.IsMatch(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd_RmsHist.CommandText, AppSettings.LastMessage, SessionState.vOneTime(cmd_RmsHist)), ManifestKeyHolder.GetInt(582812), ManifestKeyHolder.GetInt(582816) <> 0) Then
                        Dim nodeUpdated As TreeGridNode = FindTaxonomyNode(CStr(rms_rh(ManifestKeyHolder.GetInt(582820))), CStr(rms_rh(ManifestKeyHolder.GetInt(582824))), CStr(rms_rh(ManifestKeyHolder.GetInt(582828))))
                    End If
                End If
            Next

            ' AppSettings.ItemCount, the same value shown in lbl_Monetory on load, selects an
            ' IndentLevel and TabWidth pair. A level matching none of the listed constants leaves
            ' both settings unchanged.
            LvlOfRounding = AppSettings.ItemCount

            If LvlOfRounding = ManifestKeyHolder.GetConstant(582832) Or LvlOfRounding = ManifestKeyHolder.GetConstant(582840) Then
                AppSettings.IndentLevel = ManifestKeyHolder.GetInt(582848)
                AppSettings.TabWidth = ManifestKeyHolder.GetInt(582852)
            ElseIf LvlOfRounding = ManifestKeyHolder.GetConstant(582856) Then
                AppSettings.IndentLevel = ManifestKeyHolder.GetInt(582864)
                AppSettings.TabWidth = ManifestKeyHolder.GetInt(582868)
            ElseIf LvlOfRounding = ManifestKeyHolder.GetConstant(582872) Then
                AppSettings.IndentLevel = ManifestKeyHolder.GetInt(582880)
                AppSettings.TabWidth = ManifestKeyHolder.GetInt(582884)
            ElseIf LvlOfRounding = ManifestKeyHolder.GetConstant(582888) Then
                AppSettings.IndentLevel = ManifestKeyHolder.GetInt(582896)
                AppSettings.TabWidth = ManifestKeyHolder.GetInt(582900)
            ElseIf LvlOfRounding = ManifestKeyHolder.GetConstant(582904) Then
                AppSettings.IndentLevel = ManifestKeyHolder.GetInt(582912)
                AppSettings.TabWidth = ManifestKeyHolder.GetInt(582916)
            ElseIf LvlOfRounding = ManifestKeyHolder.GetConstant(582920) Then
                AppSettings.IndentLevel = ManifestKeyHolder.GetInt(582928)
                AppSettings.TabWidth = ManifestKeyHolder.GetInt(582932)
            ElseIf LvlOfRounding = ManifestKeyHolder.GetConstant(582936) Then
                AppSettings.IndentLevel = ManifestKeyHolder.GetInt(582944)
                AppSettings.TabWidth = ManifestKeyHolder.GetInt(582948)
            End If

            ' With ShowFooters off, SyncData and GenerateXml run first. If ReportPublicTable then
            ' holds more rows than the threshold, Frm_ErrReport opens instead of the export.
            If AppSettings.ShowFooters = False Then
                SyncData()
                GenerateXml()
                If ReportStateOne.ReportPublicTable.Rows.Count > ManifestKeyHolder.GetInt(582952) Then

                    Dim freport As New Frm_ErrReport
                    freport.SendOption(ReportStateOne.ReportPublicTable, ExportState.CreditTable, ManifestKeyHolder.GetInt(582956) <> 0, ModelDataSet)
                    freport.Show()
                Else
                    ExportBuffers.ShowHiddenColumns = ManifestKeyHolder.GetInt(582960) <> 0

                    ' The progress range is sized from dt_taxonomy's row count plus a constant and
                    ' is set just before ExportGrid runs over that same table.
                    SessionState.UpdateProgress(ManifestKeyHolder.GetInt(582964), dt_taxonomy.Rows.Count + ManifestKeyHolder.GetInt(582968))

                    ExportBuffers.ExportGrid(ModelDataSet, tgv_Taxonomy, dt_taxonomy)

                End If
            Else
                ' ShowFooters is cleared here, so this export without GenerateXml applies to one
                ' click only; the next click takes the full generation path.
                AppSettings.ShowFooters = False
                SyncData()
                ExportBuffers.ShowHiddenColumns = ManifestKeyHolder.GetInt(582976) <> 0

                SessionState.UpdateProgress(ManifestKeyHolder.GetInt(582980), dt_taxonomy.Rows.Count + ManifestKeyHolder.GetInt(582984))

                ExportBuffers.ExportGrid(ModelDataSet, tgv_Taxonomy, dt_taxonomy)
            End If
        Catch ex As Exception
            ' Any exception ends the run with a formatted message. Rows already written to the
            ' server in earlier loop passes are not undone here.
            Dim dtrsltEx As System.Windows.Forms.DialogResult = MessageDisplayer.ShowMessage(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    Private Sub CloseForm(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unchecking clears txt_Srn1 as well as disabling it, so no earlier SRN text stays behind once
    ''' the option is off.
    ''' </summary>
    Private Sub ToggleSrnInput(sender As Object, e As EventArgs) Handles SrnCheckBox.CheckedChanged
        If SrnCheckBox.Checked Then
            txt_Srn1.Enabled = True
            ControlBackColorSetter.SetColor(txt_Srn1, ColorProvider.GetColor())
        Else

            txt_Srn1.Text = ""
            txt_Srn1.Enabled = False
            ControlBackColorSetter.SetColor(txt_Srn1, BlankColorProvider.GetColor())

        End If
    End Sub

    ''' <summary>
    ''' GroupBox3 and GroupBox4 follow the checkbox. LoadFormData unchecks it, which disables both
    ''' only if the state actually changes, since CheckedChanged fires only on a change.
    ''' </summary>
    Private Sub ToggleYearGroups(sender As Object, e As EventArgs) Handles YearOfOperationCheckBox.CheckedChanged
        If YearOfOperationCheckBox.Checked Then

            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
        Else

            GroupBox3.Enabled = False
            GroupBox4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Together with the Leave handler, this makes WebTextBox1 behave as a prompt box. Enter clears
    ''' the text and switches to the input colour; Leave always restores the prompt text and blank
    ''' colour, dropping whatever was typed.
    ''' </summary>
    Private Sub ClearWebTextBox(sender As Object, e As EventArgs) Handles WebTextBox1.Enter
        WebTextBox1.Text = ""
        ForeColorSetter.SetColor(WebTextBox1, ForeColorProvider.GetColor())
    End Sub

    ''' <summary>
    ''' Walks the colon-delimited path from last segment to first, so the last segment names a
    ''' top-level node and each earlier one a child of the node before it. For example, "C:B:A"
    ''' takes A from tgv_Taxonomy.Nodes, expands A, takes B under it, expands B and takes C. Empty
    ''' segments, as from a trailing colon, are skipped.
    ''' </summary>
    Private Sub ExpandNodePath(ByVal StringDelimitdByColon As String, ByVal OriginalLable As String, Optional ByVal IsDirectChild As Boolean = False, Optional ByVal bolAddInToArrayList As Boolean = True)

        Dim arrstr As Array = StringDelimitdByColon.Split(":")
        Dim node As TreeGridNode = Nothing
        For i As Integer = arrstr.Length - 1 To 0 Step -1
            If CStr(SessionState.Clean(arrstr(i))) <> "" Then
                If node IsNot Nothing Then
                    node.Expand()
                    node = node.Nodes(arrstr(i))
                Else
                    node = tgv_Taxonomy.Nodes(arrstr(i))
                End If
            End If
        Next
        ' The node is accepted only if its first cell's normalised text contains the normalised
        ' label. A path resolving to a differently labelled node is neither recorded in
        ' _scheduleNodes nor selected.
        Dim nodeCells As Object = NodeAccessor.GetCells(node)
        If StringMatcher.Contains(TextNormalizer.Normalize(CStr(nodeCells(0))), TextNormalizer.Normalize(CStr(SessionState.Clean(OriginalLable)))) Then
            If bolAddInToArrayList Then
                _scheduleNodes.Add(node)
            End If
            If IsDirectChild Then
                tgv_Taxonomy.CurrentCell = node.Cells.Item(4)
                ' The scroll row is placed a constant number of rows above the node so it shows
                ' below the top edge. Math.Max keeps that row from going negative for nodes near
                ' the start of the grid.
                GridScrollPositioner.SetScrollRow(tgv_Taxonomy, Math.Max(0, CellIndexReader.GetRowIndex(node.Cells.Item(ManifestKeyHolder.GetInt(583056))) - ManifestKeyHolder.GetInt(583060)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any key pressed in WebTextBox1 opens the node-selection dialog seeded with that key as a
    ''' character. Nothing happens while the tree has no nodes.
    ''' </summary>
    Private Sub ShowSelectNodeDialog(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles WebTextBox1.KeyDown

        If tgv_Taxonomy.Nodes.Count > 0 Then
            Dim frm_rightClickEventNodeNew As New Frm_NewSelectNodeNew
            frm_rightClickEventNodeNew.SendOption(ModelDataSet, Chr(e.KeyCode), dt_taxonomy)

            ' The single-integer Point constructor takes X from the low 16 bits and Y from the
            ' high 16 bits, so an ordinary X value gives that X with Y of 0.
            frm_rightClickEventNodeNew.Location = New Point(GroupBox1.Location.X)

            Dim frm_rightClickEventNodeNewResult As DialogResult = frm_rightClickEventNodeNew.ShowDialog()

            Dim blnIsExpanded As Boolean = ControlFocuser.Focus(tgv_Taxonomy)
            ' If IsAutoSave is set once the dialog closes, TemplateName is the item to jump to;
            ' its colon path is looked up in _itemIndexes. The flag is cleared before use, so a
            ' later key press does not repeat the jump.
            If AppSettings.IsAutoSave Then
                AppSettings.IsAutoSave = False
                Dim v As String = CStr(_itemIndexes(AppSettings.TemplateName))
                ' Any exception from the lookup or navigation is ignored. TemplateName and
                ' OutputFile are still cleared, so the next selection starts empty.
                Try
                    ExpandNodePath(v, AppSettings.TemplateName, ManifestKeyHolder.GetInt(583072) <> 0, ManifestKeyHolder.GetInt(583076) <> 0)
                Catch ex As Exception
                End Try
                AppSettings.TemplateName = ""
                AppSettings.OutputFile = ""
            End If
        End If

    End Sub

    Private Sub SetDefaultWebTextBox(sender As Object, e As EventArgs) Handles WebTextBox1.Leave
        WebTextBox1.Text = ManifestDataHolder.GetString2(217678)
        ForeColorSetter.SetColor(WebTextBox1, BlankColorProvider.GetColor())
    End Sub

    Private Sub OnBackgroundWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_FillTree.RunWorkerCompleted

    End Sub

    ''' <summary>
    ''' This and OnTagMenuClick forward to the main form's menu handlers, passing Nothing for both
    ''' sender and arguments.
    ''' </summary>
    Private Sub OnTagNotesMenuClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.TagNotesToolStripMenuItem_Click(Nothing, Nothing)

    End Sub

    Private Sub OnTagMenuClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.TagToolStripMenuItem_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Disabling the timer first makes the tick one-shot, so the load runs once per arming. On the
    ''' UI thread Invoke runs LoadFormData synchronously; from another thread BeginInvoke queues it
    ''' without waiting.
    ''' </summary>
    Private Sub StartFillTree(sender As Object, e As EventArgs) Handles Timer1.Tick

        Timer1.Enabled = False

        If Me.InvokeRequired Then
            Dim d As New DoProcess(AddressOf LoadFormData)
            Me.BeginInvoke(d)

        Else
            Me.Invoke(New DoProcess(AddressOf LoadFormData))

        End If
    End Sub

    ''' <summary>
    ''' Each load step is preceded by a progress update. The order is column ordinals, report
    ''' settings, data, data tables, default dates and then the loaded dates, so later steps can use
    ''' what earlier ones set up.
    ''' </summary>
    Private Sub LoadFormData()

        'Loads the information into the form as needed
        ControlBackColorSetter.SetColor(txt_Srn1, BlankColorProvider.GetColor())

        YearOfOperationCheckBox.Checked = 0

        Me.WindowState = FormWindowState.Maximized

        Me.Refresh()
        Call SessionState.UpdateProgress(ManifestKeyHolder.GetInt(583092), ManifestKeyHolder.GetInt(583096))
        Try
            Call SessionState.ToStr(ManifestDataHolder.GetString2(621457), ManifestKeyHolder.GetInt(583100), ManifestKeyHolder.GetInt(583104))
            Call LoadColumnOrdinals()
            Call SessionState.ToStr(ManifestDataHolder.GetString2(621457), ManifestKeyHolder.GetInt(583108), ManifestKeyHolder.GetInt(583112))
            Dim strPath1 As String = LoadReportSettings()
            Call SessionState.ToStr(ManifestDataHolder.GetString2(321362), ManifestKeyHolder.GetInt(583116), ManifestKeyHolder.GetInt(583120))
            GetData()
            Call SessionState.ToStr(ManifestDataHolder.GetString2(621492), ManifestKeyHolder.GetInt(583124), ManifestKeyHolder.GetInt(583128))
            Call BuildDataTables()
            Call SetDefaultDates()

            Call SessionState.ToStr(ManifestDataHolder.GetString2(621533), ManifestKeyHolder.GetInt(583132), ManifestKeyHolder.GetInt(583136))
            Call ApplyLoadedDates()
            Dim v As Boolean = ControlFocuser.Focus(tgv_Taxonomy)
        Catch df As Exception
            Dim dtrsltLoad As System.Windows.Forms.DialogResult = MessageDisplayer.ShowMessage(ExceptionFormatter.FormatMessage(df))
            Return
        End Try
        Call SessionState.ToStr(ManifestDataHolder.GetString2(82547), ManifestKeyHolder.GetInt(583140), ManifestKeyHolder.GetInt(583144))

        tgv_Taxonomy.Nodes.Clear()

        ' RunWorkerAsync throws InvalidOperationException if bkw_FillTree is still busy from an
        ' earlier run.
        Me.bkw_FillTree.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' On Load the timer is armed when its flag is set, so loading starts from a later tick rather
    ''' than inside Load. Column indexes are loaded, and lbl_Monetory is built from
    ''' AppSettings.ItemCount, the value Button3 later uses as the rounding level.
    ''' </summary>
    Private Sub RefreshMonetaryLabel(sender As Object, e As EventArgs) Handles Me.Load
        Timer1.Enabled = ManifestKeyHolder.GetInt(583148) <> 0
        Call LoadColumnIndexes()
        Dim cmonetary As String = CStr(SessionState.Clean(AppSettings.ItemCount))
        lbl_Monetory.Text = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(616350), cmonetary, ManifestDataHolder.GetString2(368099))
    End Sub
End Class
