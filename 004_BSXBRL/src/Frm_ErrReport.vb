Imports System.Data.OleDb
Imports System.IO
Imports RemoteClass
Imports App
Imports App.EnumLookup
Imports App.ManifestDataHolder

''' <summary>
''' Shows the problems of the current report in the ListView Lst, lets the user open the right
''' editor for a listed item or edit its value in place, and can save a generated document to disk.
''' SendOption must run before the form loads, because Lst_Load and Pop_Lst read pac and pad, and
''' only SendOption assigns them. Each row built from pac carries an ArrayList in its Tag.
''' Lst_DoubleClick, Lst_KeyUp, EditSelectedItem and Lst_KeyPress read that list by position to pick
''' a target form, or to pick the field and field type whose value SaveFieldValue writes through the
''' shared RemoteServer pae. The paf flag, set by SendOption, decides whether Button1 hands off to a
''' generation form or opens a save dialog, and whether a successful edit re-enables Button1.
''' </summary>
Public Class Frm_ErrReport
    ''' <summary>
    ''' First table from SendOption, after its matching rows are removed. Pop_Lst turns each
    ''' remaining row into a list item with an ArrayList Tag, and a row count of zero can make
    ''' Lst_Load start the save path by itself.
    ''' </summary>
    Private pac As DataTable
    ''' <summary>
    ''' Second table from SendOption. Pop_Lst shows its rows as four plain text columns with no Tag,
    ''' so the double-click and edit handlers ignore those rows.
    ''' </summary>
    Private pad As DataTable
    ''' <summary>
    ''' One RemoteServer instance serves every read and write on this form. Each use first calls
    ''' InitialiseConn with the AppSettings connection, the connection string joined to the source
    ''' path, and the app path, then runs its query.
    ''' </summary>
    Private pae As New RemoteServer
    ''' <summary>
    ''' Default taken from GetInt when the form is built; SendOption always overwrites it with its
    ''' OpenFrmGen argument.
    ''' </summary>
    Private paf As Boolean = GetInt(506796) <> 0
    ''' <summary>
    ''' Optional DataSet from SendOption. When it is set, PopulateFieldType looks up field types in
    ''' it instead of in the application-wide data sets.
    ''' </summary>
    Dim pag As DataSet
    Dim pah As DataSet
    ''' <summary>
    ''' Shared so that code outside this instance can set it. After each modal control editor
    ''' closes, EditSelectedItem passes whatever value this holds to SaveFieldValue.
    ''' </summary>
    Public Shared Value_frmCtrl As String

    ''' <summary>
    ''' Entry point the caller uses before showing the form. It filters dt in place, keeps both
    ''' tables and the optional DataSet, applies the theme, and records whether the form runs in
    ''' generation mode.
    ''' </summary>
    Public Sub SendOption(ByVal dt As DataTable, ByVal dt1 As DataTable, ByVal OpenFrmGen As Boolean, Optional ByVal ds As DataSet = Nothing)
        ' Index into dt that is kept in step with the loop over the copy, so a matching row can be
        ' removed from dt by position.
        Dim I As Integer = GetInt(504384)
        Dim dtlist As DataTable = dt.Copy()
        For Each dr As DataRow In dtlist.Rows
            ' Rows whose cleaned column value contains the marker string are candidates for
            ' removal; all other rows advance the index.
            If SessionState.Clean(dr(GetString2(12515))).Contains(GetString2(312072)) Then
                If Val(AppSettings.Current) > GetConstant(504388) Then
                    dt.Rows.RemoveAt(I)
                End If
            Else
                I = I + GetInt(504396)
            End If
        Next
        ' pac is assigned after filtering, so Pop_Lst and the empty-table check in Lst_Load see
        ' only the rows that remain.
        pac = dt
        pad = dt1
        ' The theme is applied here rather than in the Load handler, so it is in place before the
        ' form is first shown.
        Call New FormResizer.SetTheem().ApplyTheme(Me, CType(GetInt(504400), FormResizer.ThemeType))
        ' Lst_Load replaces this caption with a string from GetString2, so this text is only
        ' visible until the form loads.
        FormCaption1.CaptionLabel.Text = "Errors in Current Report"
        ' Generation mode from the caller. Button1_Click, Button2_Click and SaveFieldValue all
        ' read it later.
        paf = OpenFrmGen
        ' Stays Nothing when ds is omitted, which sends PopulateFieldType to the AppSettings and
        ' form data sets instead.
        pag = ds
    End Sub

    ''' <summary>
    ''' Closes the form on one configured key, but only while GroupBox1 is hidden, so the key cannot
    ''' dismiss the form while that group box is showing.
    ''' </summary>
    Private Sub Frm_ErrReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = GetInt(504592) Then
            If Not GroupBox1.Visible Then
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Load sequence: caption and message labels, then header texts, column width and
    ''' FullRowSelect, then the list is filled, and finally print button, TopMost and the automatic
    ''' save check are applied.
    ''' </summary>
    Private Sub Lst_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormCaption1.CaptionLabel.Text = GetString2(573569)
        ' Fills the three message labels from AppSettings.OptionsMap; each label is blanked if its
        ' key is missing.
        MsgBun()

        ' Three column headers are cleared; Pop_Lst later puts section headings into the first
        ' rows instead.
        Lst.Columns(GetInt(504596)).Text = ""
        Lst.Columns(GetInt(504600)).Text = ""
        Lst.Columns(GetInt(504604)).Text = ""

        ' One column gets a fixed width only when AppSettings.ColumnCount differs from the
        ' configured count.
        If AppSettings.ColumnCount <> GetInt(504608) Then
            Lst.Columns(GetInt(504612)).Width = GetInt(504616)
        End If
        Lst.FullRowSelect = GetInt(504620) <> 0

        'To Load LIst
        Pop_Lst()
        ' Forces a repaint after Pop_Lst, before the visibility and TopMost changes below.
        Me.Refresh()
        btn_Print.Visible = GetInt(504624) <> 0
        Me.TopMost = GetInt(504628) <> 0
        ' When not in generation mode and pac has no rows left, GroupBox1 visibility is set from
        ' configuration and the save path runs straight away without a click.
        If paf = False Then
            If pac.Rows.Count = 0 Then
                GroupBox1.Visible = GetInt(504632) <> 0
                ' Passing Nothing as sender tells Button1_Click to skip its final Me.Close, so
                ' after an automatic save the form stays open.
                Button1_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds Lst from scratch. The pac section is a heading, a spacer, one tagged item per row
    ''' and two spacers. The pad section is a heading showing three AppSettings values, a spacer,
    ''' then one untagged item per row. Any exception is swallowed, leaving whatever items were
    ''' added up to that point.
    ''' </summary>
    Private Sub Pop_Lst()
        Try
            Lst.Items.Clear()

            ' The pac section, heading included, appears only when the row count exceeds the
            ' configured threshold.
            If pac.Rows.Count > GetInt(504404) Then
                ' The heading item keeps the default Nothing Tag, so all handlers that test Tag
                ' treat it as not editable.
                Dim lstGroup As New ListViewItem(GetString2(573314))
                lstGroup.Font = New Font(GetString2(33193), DecodeFloat(504408), CType(GetInt(504412), FontStyle))
                lstGroup.ForeColor = Color.Maroon
                lstGroup.SubItems.Add("")
                lstGroup.SubItems.Add("")
                Lst.Items.Add(lstGroup)
                ' Spacer items are added as plain strings and have no Tag either.
                Lst.Items.Add("")
                For Each dr As DataRow In pac.Rows
                    ' The visible text of each item is the cleaned column value, run through
                    ' StringConverter2.AsString.
                    Dim lstItem As New ListViewItem(StringConverter2.AsString(SessionState.Clean(dr(GetString2(12515)))))
                    ' Tag is typed Object, so the Add calls below are bound at run time against
                    ' the new ArrayList.
                    lstItem.Tag = Nothing
                    ' The four slots filled below are read back only by position. The order of
                    ' these Add calls is therefore the contract with Lst_DoubleClick, Lst_KeyUp,
                    ' EditSelectedItem and Lst_KeyPress.
                    lstItem.Tag = New ArrayList
                    lstItem.Tag.Add(dr(GetString2(12557)))
                    ' The second slot comes from one of two columns, depending on whether
                    ' Val(AppSettings.Original) reaches the constant.
                    If Val(AppSettings.Original) >= GetConstant(504448) Then
                        lstItem.Tag.Add(dr(GetString2(12574)))
                    Else
                        lstItem.Tag.Add(dr(GetString2(573415)))
                    End If
                    ' Val reads only the leading number, so a cell holding "12abc" is stored as
                    ' 12. The handlers later convert this slot to an integer node or id.
                    lstItem.Tag.Add(Val(dr(GetString2(12589))))
                    lstItem.Tag.Add(dr(GetString2(12625)))
                    ' Two empty sub-items give the row its value columns. SaveFieldValue later
                    ' writes the saved value into one of them, or appends it if the item has too
                    ' few.
                    lstItem.SubItems.Add("")
                    lstItem.SubItems.Add("")
                    Lst.Items.Add(lstItem)
                Next
                ' Two spacers separate the pac section from the pad section below.
                Lst.Items.Add("")
                Lst.Items.Add("")
            End If

            ' The pad section is added only when its row count exceeds its own configured
            ' threshold, independently of the pac section.
            If pad.Rows.Count > GetInt(504564) Then
                Dim lstItem As New ListViewItem(GetString2(573430))
                lstItem.Font = New Font(GetString2(33193), DecodeFloat(504568), CType(GetInt(504572), FontStyle))
                lstItem.ForeColor = Color.Maroon
                ' The pad heading shows AppSettings.Original, Current and ElapsedSeconds in its
                ' three sub-item columns.
                lstItem.SubItems.Add(AppSettings.Original)
                lstItem.SubItems.Add(AppSettings.Current)
                lstItem.SubItems.Add(AppSettings.ElapsedSeconds)
                Lst.Items.Add(lstItem)
                Lst.Items.Add("")

                For Each dr As DataRow In pad.Rows
                    ' Every pad row becomes four text columns from four fields, each cleaned and
                    ' converted; with no Tag, these rows cannot be edited or opened from this
                    ' form.
                    Dim lstItem1 As New ListViewItem(StringConverter2.AsString(SessionState.Clean(dr(GetString2(25774)))))
                    lstItem1.Tag = Nothing
                    lstItem1.SubItems.Add(StringConverter2.AsString(SessionState.Clean(dr(GetString2(42025)))))
                    lstItem1.SubItems.Add(StringConverter2.AsString(SessionState.Clean(dr(GetString2(349754)))))
                    lstItem1.SubItems.Add(StringConverter2.AsString(SessionState.Clean(dr(GetString2(573560)))))
                    Lst.Items.Add(lstItem1)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the cleaned type column of the first row whose filter matches name, or an empty
    ''' string when nothing matches. The filter is built by joining a prefix string,
    ''' SessionState.ToStr(name) and a suffix string, then passed to DataTable.Select.
    ''' </summary>
    Private Function PopulateFieldType(ByVal name As String) As String
        Dim drr() As DataRow
        ' The source table is chosen in order of preference: the DataSet given to SendOption, then
        ' AppSettings.ExportData for two report kinds, then the model data set of
        ' GenerateXml2015Form for every other kind.
        If pag Is Nothing Then
            If AppSettings.ReportKind = GetString2(21567) Then
                ' The first two report kinds run the same query on the same ExportData table.
                drr = AppSettings.ExportData.Tables(GetString2(20559)).Select(GetString2(359951) & SessionState.ToStr(name) & GetString2(12688))
            ElseIf AppSettings.ReportKind = GetString2(21578) Then
                drr = AppSettings.ExportData.Tables(GetString2(20559)).Select(GetString2(359951) & SessionState.ToStr(name) & GetString2(12688))
            Else
                ' This branch reads a table from FormRegistry.GenerateXml2015Form, so that form
                ' must exist whenever neither pag nor the first two report kinds apply.
                drr = FormRegistry.GenerateXml2015Form.ModelDataSet.Tables(GetString2(26277)).Select(GetString2(359951) & SessionState.ToStr(name) & GetString2(12688))
            End If
        Else
            drr = pag.Tables(GetString2(20559)).Select(GetString2(359951) & SessionState.ToStr(name) & GetString2(12688))
        End If
        ' Only the row at the configured index of the match array is used; any further matches are
        ' ignored.
        If drr.Length > GetInt(504584) Then
            PopulateFieldType = SessionState.Clean(drr(GetInt(504588))(GetString2(79519)))
        Else
            PopulateFieldType = ""
        End If
    End Function

    ''' <summary>
    ''' Saves a generated document through a SaveFileDialog, or in generation mode hands off to a
    ''' generation form. Val(AppSettings.Original) picks one of three branches. The first two
    ''' branches differ only in the paf hand-off and their constants. The third writes a serialized
    ''' ledger instead of the report name text, uses a different form's combo for the suggested file
    ''' name, and records nothing through ShowError.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Highest version threshold; the next ElseIf tests a second threshold and the Else
            ' branch takes everything below both.
            If Val(AppSettings.Original) >= GetConstant(504636) Then
                ' Generation mode: the dialog is skipped and the Button3_Click handler of the
                ' generation form for the current report kind does the work.
                If paf Then
                    ' ShowFooters is set before the form hides and the generation handler runs.
                    AppSettings.ShowFooters = GetInt(504644) <> 0
                    ' The form is hidden rather than closed while the generation handler runs; it
                    ' closes afterwards, and Exit Sub skips the sender check at the end.
                    Me.Hide()
                    ' Called without arguments and its result discarded, before the generation
                    ' handler runs.
                    SessionState.GetFileName()
                    If AppSettings.ReportKind = GetString2(21567) Then
                        FormRegistry.GenerateXml2017Form.Button3_Click(Nothing, Nothing)
                    ElseIf AppSettings.ReportKind = GetString2(21578) Then
                        FormRegistry.GenerateXmlNewCiForm.Button3_Click(Nothing, Nothing)
                    Else
                        FormRegistry.GenerateXml2015Form.Button3_Click(Nothing, Nothing)
                    End If
                    Me.Close()
                    Exit Sub
                End If
                ' Before and after configuring the dialog, messages are passed to
                ' SessionState.ShowError, including the initial directory and the proposed file
                ' name.
                SessionState.ShowError(GetString2(573594))
                Dim dlg As New SaveFileDialog
                ' A new SaveFileDialog has an empty InitialDirectory, and Path.GetFullPath throws
                ' on an empty string; the Try keeps that from aborting the save.
                Try
                    SessionState.ShowError(GetString2(573629) & Path.GetFullPath(dlg.InitialDirectory))
                Catch ex As Exception
                End Try
                ' The raw InitialDirectory is recorded again without GetFullPath, so this message
                ' always appears even when the line above threw.
                SessionState.ShowError(GetString2(573629) & dlg.InitialDirectory)
                ' DefaultExt is appended when the user types a name without an extension.
                dlg.DefaultExt = GetString2(454230)
                dlg.Filter = GetString2(573654)
                Dim filePath As String = ""
                ' Newer versions suggest a fixed base name through GetFileName; older ones pick
                ' between two names from the combo on GenerateXml2012To14Form, so that form must
                ' exist on this path.
                If Val(AppSettings.Original) >= GetConstant(504656) Then
                    dlg.FileName = SessionState.GetFileName(GetString2(573699))
                Else
                    ' IIf evaluates both candidate strings before choosing. The choice depends on
                    ' whether the normalized combo text equals the normalized key.
                    dlg.FileName = SessionState.GetFileName(CStr(IIf(TextNormalizer.Normalize(StringConverter2.AsString(FormRegistry.GenerateXml2012To14Form.WebCombo1.Text)) = TextNormalizer.Normalize(StringConverter2.AsKey(GetString2(218516))), GetString2(12908), GetString2(573716))))
                End If
                SessionState.ShowError(GetString2(573721) & dlg.FileName)
                ' Only the configured DialogResult continues; any other result leaves through Exit
                ' Sub, which also skips the closing check at the end.
                If dlg.ShowDialog() = GetInt(504672) Then
                    filePath = dlg.FileName
                    ' The second constructor argument is StreamWriter's append flag, taken from
                    ' configuration.
                    Dim sw As StreamWriter = New StreamWriter(filePath, GetInt(504676) <> 0)
                    ' The 23 Replace calls run left to right, each on the output of the one
                    ' before, so a later pattern can match text produced by an earlier
                    ' replacement; reordering them can change the file. Two replacement strings
                    ' are each used twice.
                    sw.Write(TextConverter.Normalize(ReportStateOne.ReportPublicName) _
                        .Replace(GetString2(573744), GetString2(573767)) _
                        .Replace(GetString2(412914), GetString2(410074)) _
                        .Replace(GetString2(573790), GetString2(323449)) _
                        .Replace(GetString2(573863), GetString2(323522)) _
                        .Replace(GetString2(573938), GetString2(573951)) _
                        .Replace(GetString2(573964), GetString2(573979)) _
                        .Replace(GetString2(573994), GetString2(574097)) _
                        .Replace(GetString2(574200), GetString2(574241)) _
                        .Replace(GetString2(574282), GetString2(574365)) _
                        .Replace(GetString2(574448), GetString2(574561)) _
                        .Replace(GetString2(574674), GetString2(574773)) _
                        .Replace(GetString2(574872), GetString2(574971)) _
                        .Replace(GetString2(575070), GetString2(575131)) _
                        .Replace(GetString2(575192), GetString2(575257)) _
                        .Replace(GetString2(575322), GetString2(575439)) _
                        .Replace(GetString2(575556), GetString2(575621)) _
                        .Replace(GetString2(575686), GetString2(575751)) _
                        .Replace(GetString2(575816), GetString2(575911)) _
                        .Replace(GetString2(576006), GetString2(576115)) _
                        .Replace(GetString2(576224), GetString2(576337)) _
                        .Replace(GetString2(576450), GetString2(576477)) _
                        .Replace(GetString2(576504), GetString2(573951)) _
                        .Replace(GetString2(576517), GetString2(573979)))
                    ' Close flushes the writer and releases the file before the message box and
                    ' before the file may be opened by Process.Start.
                    sw.Close()
                    MessageBox.Show(GetString2(454740))
                    Dim dirInfo As New DirectoryInfo(AppPaths2.AppPath())
                    Try
                        ' The saved file is opened with its associated program only when
                        ' AppSettings.WindowHeight equals the configured value; a failure to
                        ' launch is swallowed.
                        If AppSettings.WindowHeight = GetInt(504680) Then
                            Process.Start(filePath)
                        End If
                    Catch ex As Exception
                    End Try
                Else
                    Exit Sub
                End If
            ElseIf Val(AppSettings.Original) >= GetConstant(504684) Then
                SessionState.ShowError(GetString2(573594))
                Dim dlg As New SaveFileDialog
                Try
                    SessionState.ShowError(GetString2(573629) & Path.GetFullPath(dlg.InitialDirectory))
                Catch ex As Exception
                End Try
                SessionState.ShowError(GetString2(573629) & dlg.InitialDirectory)
                dlg.DefaultExt = GetString2(454230)
                dlg.Filter = GetString2(573654)
                Dim filePath As String = ""
                If Val(AppSettings.Original) >= GetConstant(504692) Then
                    dlg.FileName = SessionState.GetFileName(GetString2(573699))
                Else
                    dlg.FileName = SessionState.GetFileName(CStr(IIf(TextNormalizer.Normalize(StringConverter2.AsString(FormRegistry.GenerateXml2012To14Form.WebCombo1.Text)) = TextNormalizer.Normalize(StringConverter2.AsKey(GetString2(218516))), GetString2(12908), GetString2(573716))))
                End If
                SessionState.ShowError(GetString2(573721) & dlg.FileName)
                ' As in the first branch, cancelling the dialog exits without closing the form.
                If dlg.ShowDialog() = GetInt(504708) Then
                    filePath = dlg.FileName
                    Dim sw As StreamWriter = New StreamWriter(filePath, GetInt(504712) <> 0)
                    sw.Write(TextConverter.Normalize(ReportStateOne.ReportPublicName) _
                        .Replace(GetString2(573744), GetString2(573767)) _
                        .Replace(GetString2(412914), GetString2(410074)) _
                        .Replace(GetString2(573790), GetString2(323449)) _
                        .Replace(GetString2(573863), GetString2(323522)) _
                        .Replace(GetString2(573938), GetString2(573951)) _
                        .Replace(GetString2(573964), GetString2(573979)) _
                        .Replace(GetString2(573994), GetString2(574097)) _
                        .Replace(GetString2(574200), GetString2(574241)) _
                        .Replace(GetString2(574282), GetString2(574365)) _
                        .Replace(GetString2(574448), GetString2(574561)) _
                        .Replace(GetString2(574674), GetString2(574773)) _
                        .Replace(GetString2(574872), GetString2(574971)) _
                        .Replace(GetString2(575070), GetString2(575131)) _
                        .Replace(GetString2(575192), GetString2(575257)) _
                        .Replace(GetString2(575322), GetString2(575439)) _
                        .Replace(GetString2(575556), GetString2(575621)) _
                        .Replace(GetString2(575686), GetString2(575751)) _
                        .Replace(GetString2(575816), GetString2(575911)) _
                        .Replace(GetString2(576006), GetString2(576115)) _
                        .Replace(GetString2(576224), GetString2(576337)) _
                        .Replace(GetString2(576450), GetString2(576477)) _
                        .Replace(GetString2(576504), GetString2(573951)) _
                        .Replace(GetString2(576517), GetString2(573979)))
                    sw.Close()
                    MessageBox.Show(GetString2(454740))
                    Dim dirInfo As New DirectoryInfo(AppPaths2.AppPath())
                    Try
                        If AppSettings.WindowHeight = GetInt(504716) Then
                            Process.Start(filePath)
                        End If
                    Catch ex As Exception
                    End Try
                Else
                    Exit Sub
                End If
            Else
                ' Oldest band: RestoreDirectory is set from configuration, nothing is recorded
                ' through ShowError, and the suggested name comes from the combo on
                ' GenerateXml2011Form.
                Dim dlg As New SaveFileDialog
                dlg.RestoreDirectory = GetInt(504720) <> 0
                dlg.DefaultExt = GetString2(454230)
                dlg.Filter = GetString2(573654)
                Dim filePath As String = ""
                dlg.FileName = SessionState.GetFileName(CStr(IIf(TextNormalizer.Normalize(StringConverter2.AsString(FormRegistry.GenerateXml2011Form.WebCombo1.Text)) = TextNormalizer.Normalize(StringConverter2.AsKey(GetString2(218516))), GetString2(12908), GetString2(573716))))
                If dlg.ShowDialog() = GetInt(504732) Then
                    filePath = dlg.FileName
                    Dim sw As StreamWriter = New StreamWriter(filePath, GetInt(504736) <> 0)
                    ' Writes ReportSerializer.Serialize of ExportState.LedgerBuilder through the
                    ' same replacement chain as the other branches, so all three branches apply
                    ' identical text substitutions.
                    sw.Write(ReportSerializer.Serialize(ExportState.LedgerBuilder) _
                        .Replace(GetString2(573744), GetString2(573767)) _
                        .Replace(GetString2(412914), GetString2(410074)) _
                        .Replace(GetString2(573790), GetString2(323449)) _
                        .Replace(GetString2(573863), GetString2(323522)) _
                        .Replace(GetString2(573938), GetString2(573951)) _
                        .Replace(GetString2(573964), GetString2(573979)) _
                        .Replace(GetString2(573994), GetString2(574097)) _
                        .Replace(GetString2(574200), GetString2(574241)) _
                        .Replace(GetString2(574282), GetString2(574365)) _
                        .Replace(GetString2(574448), GetString2(574561)) _
                        .Replace(GetString2(574674), GetString2(574773)) _
                        .Replace(GetString2(574872), GetString2(574971)) _
                        .Replace(GetString2(575070), GetString2(575131)) _
                        .Replace(GetString2(575192), GetString2(575257)) _
                        .Replace(GetString2(575322), GetString2(575439)) _
                        .Replace(GetString2(575556), GetString2(575621)) _
                        .Replace(GetString2(575686), GetString2(575751)) _
                        .Replace(GetString2(575816), GetString2(575911)) _
                        .Replace(GetString2(576006), GetString2(576115)) _
                        .Replace(GetString2(576224), GetString2(576337)) _
                        .Replace(GetString2(576450), GetString2(576477)) _
                        .Replace(GetString2(576504), GetString2(573951)) _
                        .Replace(GetString2(576517), GetString2(573979)))
                    sw.Close()
                    MessageBox.Show(GetString2(454740))
                    Dim dirInfo As New DirectoryInfo(AppPaths2.AppPath())
                    Try
                        If AppSettings.WindowHeight = GetInt(504740) Then
                            Process.Start(filePath)
                        End If
                    Catch ex As Exception
                    End Try
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' Any failure in the branches above is passed to SessionState.ShowError with a prefix
            ' and shown to the user; execution then falls through to the closing check below.
            SessionState.ShowError(GetString2(576532) & ex.Message)
            MessageBox.Show(ex.Message)
        End Try
        ' Only a real click closes the form. The automatic call from Lst_Load passes Nothing and
        ' keeps the form open, and cancelled dialogs never get here.
        If sender IsNot Nothing Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Cancel path: in generation mode ShowFooters is set first, the shared wait form is closed if
    ''' possible, then this form closes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If paf Then
            AppSettings.ShowFooters = GetInt(504744) <> 0
        End If
        Try
            ' AppSettings.WaitForm may be missing or already closed, so failures here are ignored
            ' and the form still closes.
            AppSettings.WaitForm.Close()
        Catch ex As Exception
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads one status number from the database with a fixed query. The query must return at least
    ''' the row at the configured index, because indexing an empty table throws to the caller.
    ''' </summary>
    Private Function FindPreviousStatus() As Integer
        pae.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.AppPath(), GetInt(504748))
        Dim dt As DataTable = New DataTable
        pae.GetDataTable(AppSettings.Connection, GetString2(321701), AppSettings.ConnectionStatus, dt, GetString2(5448))
        ' Val parses the cleaned cell and CInt rounds half to even, so "2" gives 2 and "2.5" also
        ' gives 2.
        Return CInt(Val(SessionState.Clean(dt.Rows(GetInt(504752))(GetString2(148082)))))
    End Function

    ''' <summary>
    ''' Opens the editor that belongs to the double-clicked row. When AppSettings.Original equals
    ''' one key, the Tag's type slot chooses among the tag-notes, tuple and tagging forms.
    ''' Otherwise, report kinds other than one named kind jump straight to a node, and that kind
    ''' routes by type slot to document, table, share-capital or asset forms. EditSelectedItem also
    ''' calls this with Nothing arguments for rows that are not editable fields.
    ''' </summary>
    Private Sub Lst_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lst.DoubleClick
        If AppSettings.Original = GetString2(42025) Then
            ' Requires a selection; the first selected item is the only one used.
            If Lst.SelectedItems.Count > GetInt(504760) Then
                ' Headings, spacers and pad rows have no Tag and are ignored.
                If Lst.SelectedItems(GetInt(504764)).Tag IsNot Nothing Then
                    If CType(Lst.SelectedItems(GetInt(504768)).Tag, ArrayList)(GetInt(504772)) = GetString2(78622) Then
                        ' FormRegistry holds one tag-notes form. It is created when missing or
                        ' disposed, and otherwise reused, so a second double-click moves focus
                        ' instead of opening a new window.
                        If FormRegistry.TagNotesForm Is Nothing Then
                            FormRegistry.TagNotesForm = New frm_TagNotes
                            FormRegistry.TagNotesForm.MdiParent = FormRegistry.MainForm
                            ' The sheet and node are set before Show, so the new form receives
                            ' them before it is displayed.
                            FormRegistry.TagNotesForm.DefaultSheet = CStr(Lst.SelectedItems(GetInt(504780)).Tag(GetInt(504792)))
                            FormRegistry.TagNotesForm.MoveFocusToNode = CInt(Val(CStr(CType(Lst.SelectedItems(GetInt(504796)).Tag, ArrayList)(GetInt(504800)))))
                            FormRegistry.TagNotesForm.Show()
                        ElseIf FormRegistry.TagNotesForm.IsDisposed Then
                            FormRegistry.TagNotesForm = New frm_TagNotes
                            FormRegistry.TagNotesForm.MdiParent = FormRegistry.MainForm
                            FormRegistry.TagNotesForm.MoveFocusToNode = CInt(Val(CStr(CType(Lst.SelectedItems(GetInt(504804)).Tag, ArrayList)(GetInt(504808)))))
                            FormRegistry.TagNotesForm.DefaultSheet = CStr(Lst.SelectedItems(GetInt(504812)).Tag(GetInt(504824)))
                            FormRegistry.TagNotesForm.Show()
                        Else
                            ' If the open form already shows this row's sheet, it only moves to
                            ' the node. Otherwise the node is stored and the combo selection is
                            ' changed by matching the sheet against three keys. A sheet matching
                            ' none of the three leaves the selection as it was.
                            If FormRegistry.TagNotesForm.WebCombo1.Text = CStr(Lst.SelectedItems(GetInt(504828)).Tag(GetInt(504840))) Then
                                FormRegistry.TagNotesForm.Focus()
                                FormRegistry.TagNotesForm.FocusNode(CInt(Val(CStr(CType(Lst.SelectedItems(GetInt(504848)).Tag, ArrayList)(GetInt(504852))))))
                            Else
                                FormRegistry.TagNotesForm.MoveFocusToNode = CInt(Val(CStr(CType(Lst.SelectedItems(GetInt(504856)).Tag, ArrayList)(GetInt(504860)))))
                                If CStr(Lst.SelectedItems(GetInt(504864)).Tag(GetInt(504876))) = GetString2(218516) Then
                                    FormRegistry.TagNotesForm.WebCombo1.SelectedIndex = GetInt(504884)
                                ElseIf CStr(Lst.SelectedItems(GetInt(504888)).Tag(GetInt(504900))) = GetString2(218543) Then
                                    FormRegistry.TagNotesForm.WebCombo1.SelectedIndex = GetInt(504908)
                                ElseIf CStr(Lst.SelectedItems(GetInt(504912)).Tag(GetInt(504924))) = GetString2(293678) Then
                                    FormRegistry.TagNotesForm.WebCombo1.SelectedIndex = GetInt(504932)
                                End If
                            End If
                        End If
                        FormRegistry.TagNotesForm.Focus()
                    ElseIf CType(Lst.SelectedItems(GetInt(504936)).Tag, ArrayList)(GetInt(504940)) = GetString2(399675) Then
                        ' A new tuple form is created on every double-click; unlike the tag-notes
                        ' form, an existing one is not reused.
                        FormRegistry.FillTupleForm = New frm_FillTouple
                        ' SetFormFromID receives one Tag slot as a string and another parsed with
                        ' Val.
                        FormRegistry.FillTupleForm.SetFormFromID(CStr(CType(Lst.SelectedItems(GetInt(504948)).Tag, ArrayList)(GetInt(504952))), Val(CStr(CType(Lst.SelectedItems(GetInt(504956)).Tag, ArrayList)(GetInt(504960)))))
                        FormRegistry.FillTupleForm.MdiParent = FormRegistry.MainForm
                        FormRegistry.FillTupleForm.Show()
                    ElseIf CType(Lst.SelectedItems(GetInt(504964)).Tag, ArrayList)(GetInt(504968)) = GetString2(423985) Then
                        ' Same create, recreate or reuse pattern as the tag-notes form. For an
                        ' existing form, focus comes first and the node is assigned after it.
                        If FormRegistry.NewTagging1Form Is Nothing Then
                            FormRegistry.NewTagging1Form = New frm_NewTagging1
                            FormRegistry.NewTagging1Form.MdiParent = FormRegistry.MainForm
                            FormRegistry.NewTagging1Form.MoveFocusToNode = CInt(Val(CStr(CType(Lst.SelectedItems(GetInt(504976)).Tag, ArrayList)(GetInt(504980)))))
                            FormRegistry.NewTagging1Form.Show()
                        ElseIf FormRegistry.NewTagging1Form.IsDisposed Then
                            FormRegistry.NewTagging1Form = New frm_NewTagging1
                            FormRegistry.NewTagging1Form.MdiParent = FormRegistry.MainForm
                            FormRegistry.NewTagging1Form.MoveFocusToNode = CInt(Val(CStr(CType(Lst.SelectedItems(GetInt(504984)).Tag, ArrayList)(GetInt(504988)))))
                            FormRegistry.NewTagging1Form.Show()
                        Else
                            FormRegistry.NewTagging1Form.Focus()
                            FormRegistry.NewTagging1Form.MoveFocusToNode = CInt(Val(CStr(CType(Lst.SelectedItems(GetInt(504992)).Tag, ArrayList)(GetInt(504996)))))
                        End If
                        FormRegistry.NewTagging1Form.Focus()
                    End If
                End If
            End If
        ElseIf Lst.SelectedItems.Count > GetInt(505000) Then
            If Lst.SelectedItems(GetInt(505004)).Tag IsNot Nothing Then
                ' Every report kind except one only opens the node from the Tag, and Exit Sub
                ' skips the window-state change at the end of this handler.
                If AppSettings.ReportKind <> GetString2(75928) Then
                    SessionState.OpenNode(CInt(Val(CStr(CType(Lst.SelectedItems(GetInt(505012)).Tag, ArrayList)(GetInt(505016))))))
                    Exit Sub
                End If
                If CType(Lst.SelectedItems(GetInt(505020)).Tag, ArrayList)(GetInt(505024)) = GetString2(12868) Then
                    ' TargetName and SourceName are stored in AppSettings before any form opens,
                    ' so the forms opened below can read them from there.
                    AppSettings.TargetName = CStr(CType(Lst.SelectedItems(GetInt(505032)).Tag, ArrayList)(GetInt(505036)))
                    AppSettings.SourceName = CStr(Lst.SelectedItems(GetInt(505040)).Tag(GetInt(505052)))
                    ' XBRL.ProductType decides whether this row opens the trial form, a stored
                    ' document, or a choice based on the previous status.
                    If XBRL.ProductType = GetInt(505056) Then
                        If FormRegistry.TagTrialForm Is Nothing Then
                            FormRegistry.TagTrialForm = New frm_TagTrial
                            FormRegistry.TagTrialForm.MdiParent = FormRegistry.MainForm
                            FormRegistry.TagTrialForm.Show()
                        ElseIf FormRegistry.TagTrialForm.IsDisposed Then
                            FormRegistry.TagTrialForm = New frm_TagTrial
                            FormRegistry.TagTrialForm.MdiParent = FormRegistry.MainForm
                            FormRegistry.TagTrialForm.Show()
                        Else
                            FormRegistry.TagTrialForm.Focus()
                        End If
                    ElseIf XBRL.ProductType = GetInt(505060) Or XBRL.ProductType = GetInt(505064) Then
                        ' Loads the stored document record. If the row count equals the configured
                        ' value, its bytes are written to a file under the app path and opened in
                        ' the Excel form; any other count opens the worddoc dialog.
                        Dim dt As New DataTable
                        ' Progress is shown before the query, and both outcomes below call
                        ' HideProgress.
                        SessionState.ShowProgress(GetInt(505068), GetInt(505072))
                        SessionState.ToStr(GetString2(321362), GetInt(505076), GetInt(505080))
                        pae.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.AppPath(), GetInt(505084))
                        pae.GetDataTable(AppSettings.Connection, GetString2(321395), AppSettings.ConnectionStatus, dt, GetString2(321615))
                        If dt.Rows.Count = GetInt(505088) Then
                            Dim dr As DataRow = dt.Rows(GetInt(505092))
                            SessionState.ToStr(GetString2(321630), GetInt(505096), GetInt(505100))
                            ' The file path is the app path, a separator string, the record's name
                            ' column and a suffix. The identical expression is rebuilt for
                            ' ReadDocument below, so the two must stay in sync.
                            Dim fs As FileStream = New FileStream(CStr(AppPaths2.AppPath() & GetString2(3019) & dr(GetString2(321669)) & GetString2(156087)), CType(GetInt(505104), FileMode))
                            ' Finally closes the stream even when the byte column cannot be cast
                            ' or written.
                            Try
                                Dim data As Byte() = CType(dr(GetString2(321684)), Byte())
                                fs.Write(data, GetInt(505108), data.Length)
                            Finally
                                fs.Close()
                            End Try
                            ' ReadDocument receives the path encoded with Base64Encoder, not the
                            ' plain path.
                            Dim docText As String = SessionState.ReadDocument(Base64Encoder.Encode(CStr(AppPaths2.AppPath() & GetString2(3019) & dr(GetString2(321669)) & GetString2(156087))))
                            FormRegistry.ExcelForm = New Frm_Excel
                            FormRegistry.ExcelForm.MdiParent = FormRegistry.MainForm
                            ' SendOption1 runs before Show and sendoption after Show, with the
                            ' document text and the numeric id from the record.
                            FormRegistry.ExcelForm.SendOption1()
                            SessionState.ToStr(GetString2(82547), GetInt(505112), GetInt(505116))
                            FormRegistry.ExcelForm.Show()
                            FormRegistry.ExcelForm.sendoption(docText, CInt(Val(dr(GetString2(26016)))))
                            SessionState.HideProgress()
                        Else
                            SessionState.HideProgress()
                            If FormRegistry.WorddocForm Is Nothing Then
                                FormRegistry.WorddocForm = New Frm_worddoc
                                ' The worddoc form is shown modally, so this handler waits until
                                ' it closes.
                                FormRegistry.WorddocForm.sendoption(GetInt(505120), GetInt(505124))
                                FormRegistry.WorddocForm.ShowDialog()
                            ElseIf FormRegistry.WorddocForm.IsDisposed Then
                                FormRegistry.WorddocForm = New Frm_worddoc
                                FormRegistry.WorddocForm.sendoption(GetInt(505128), GetInt(505132))
                                FormRegistry.WorddocForm.ShowDialog()
                            Else
                                FormRegistry.WorddocForm.Focus()
                            End If
                        End If
                    ElseIf XBRL.ProductType = GetInt(505136) Then
                        ' For this product type, the status from FindPreviousStatus routes the
                        ' row: 0 asks the user and may run an update, and two configured values
                        ' open the trial form or the stored document.
                        Dim status As Integer = FindPreviousStatus()
                        If status = 0 Then
                            ' AppSettings.CategoryName is then compared with the same two strings
                            ' passed to Notify; if it matches neither, no update runs.
                            SessionState.Notify(GetInt(505140), GetString2(312969), GetString2(223249), GetString2(313117), GetString2(157853), "")
                            If AppSettings.CategoryName = GetString2(313117) Then
                                pae.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.AppPath(), GetInt(505148))
                                Dim query As String = GetString2(313128)
                                ' ConnectionStatus is shown unless the call result and an empty
                                ' ConnectionStatus both hold.
                                If Not (pae.ExecuteNonQueryNew(AppSettings.Connection, query, AppSettings.ConnectionStatus, Nothing) And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                    MessageBox.Show(AppSettings.ConnectionStatus)
                                End If
                            ElseIf AppSettings.CategoryName = GetString2(157853) Then
                                pae.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.AppPath(), GetInt(505164))
                                Dim query As String = GetString2(313193)
                                If Not (pae.ExecuteNonQueryNew(AppSettings.Connection, query, AppSettings.ConnectionStatus, Nothing) And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                    MessageBox.Show(AppSettings.ConnectionStatus)
                                End If
                            End If
                        ElseIf status = GetInt(505176) Then
                            If FormRegistry.TagTrialForm Is Nothing Then
                                FormRegistry.TagTrialForm = New frm_TagTrial
                                FormRegistry.TagTrialForm.MdiParent = FormRegistry.MainForm
                                FormRegistry.TagTrialForm.Show()
                            ElseIf FormRegistry.TagTrialForm.IsDisposed Then
                                FormRegistry.TagTrialForm = New frm_TagTrial
                                FormRegistry.TagTrialForm.MdiParent = FormRegistry.MainForm
                                FormRegistry.TagTrialForm.Show()
                            Else
                                FormRegistry.TagTrialForm.Focus()
                            End If
                        ElseIf status = GetInt(505180) Then
                            ' Same document load and fallback as the block above, reached here
                            ' through the previous status.
                            Dim dt As New DataTable
                            SessionState.ShowProgress(GetInt(505184), GetInt(505188))
                            SessionState.ToStr(GetString2(321362), GetInt(505192), GetInt(505196))
                            pae.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.AppPath(), GetInt(505200))
                            pae.GetDataTable(AppSettings.Connection, GetString2(321395), AppSettings.ConnectionStatus, dt, GetString2(321615))
                            If dt.Rows.Count = GetInt(505204) Then
                                Dim dr As DataRow = dt.Rows(GetInt(505208))
                                SessionState.ToStr(GetString2(321630), GetInt(505212), GetInt(505216))
                                Dim fs As FileStream = New FileStream(CStr(AppPaths2.AppPath() & GetString2(3019) & dr(GetString2(321669)) & GetString2(156087)), CType(GetInt(505220), FileMode))
                                Try
                                    Dim data As Byte() = CType(dr(GetString2(321684)), Byte())
                                    fs.Write(data, GetInt(505224), data.Length)
                                Finally
                                    fs.Close()
                                End Try
                                Dim docText As String = SessionState.ReadDocument(Base64Encoder.Encode(CStr(AppPaths2.AppPath() & GetString2(3019) & dr(GetString2(321669)) & GetString2(156087))))
                                FormRegistry.ExcelForm = New Frm_Excel
                                FormRegistry.ExcelForm.MdiParent = FormRegistry.MainForm
                                FormRegistry.ExcelForm.SendOption1()
                                SessionState.ToStr(GetString2(82547), GetInt(505228), GetInt(505232))
                                FormRegistry.ExcelForm.Show()
                                FormRegistry.ExcelForm.sendoption(docText, CInt(Val(dr(GetString2(26016)))))
                                SessionState.HideProgress()
                            Else
                                SessionState.HideProgress()
                                If FormRegistry.WorddocForm Is Nothing Then
                                    FormRegistry.WorddocForm = New Frm_worddoc
                                    FormRegistry.WorddocForm.sendoption(GetInt(505236), GetInt(505240))
                                    FormRegistry.WorddocForm.ShowDialog()
                                ElseIf FormRegistry.WorddocForm.IsDisposed Then
                                    FormRegistry.WorddocForm = New Frm_worddoc
                                    FormRegistry.WorddocForm.sendoption(GetInt(505244), GetInt(505248))
                                    FormRegistry.WorddocForm.ShowDialog()
                                Else
                                    FormRegistry.WorddocForm.Focus()
                                End If
                            End If
                        End If
                    End If
                ElseIf CType(Lst.SelectedItems(GetInt(505252)).Tag, ArrayList)(GetInt(505256)) = GetString2(20197) Then
                    AppSettings.TargetName = CStr(CType(Lst.SelectedItems(GetInt(505264)).Tag, ArrayList)(GetInt(505268)))
                    If FormRegistry.WordForm Is Nothing OrElse FormRegistry.WordForm.IsDisposed Then
                        ' Errors anywhere in loading the document hide the progress display and
                        ' are shown as a message box instead of escaping the handler.
                        Try
                            Dim dt As New DataTable
                            SessionState.ShowProgress(GetInt(505272), GetInt(505276))
                            SessionState.ToStr(GetString2(321362), GetInt(505280), GetInt(505284))
                            pae.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.AppPath(), GetInt(505288))
                            ' This query differs from the one used for the trial and Excel paths,
                            ' though its result is read through the same columns.
                            pae.GetDataTable(AppSettings.Connection, GetString2(321777), AppSettings.ConnectionStatus, dt, GetString2(321615))
                            If dt.Rows.Count = GetInt(505292) Then
                                Dim dr As DataRow = dt.Rows(GetInt(505296))
                                ' The record's type column, normalized, decides the branch; the
                                ' two-value and three-value groups run identical steps, and a type
                                ' in neither group opens no form.
                                If TextNormalizer.Normalize(CStr(dr(GetString2(321913)))) = GetString2(217046) Or TextNormalizer.Normalize(CStr(dr(GetString2(321913)))) = GetString2(275037) Then
                                    SessionState.ToStr(GetString2(321630), GetInt(505316), GetInt(505320))
                                    Dim fs As FileStream = New FileStream(CStr(AppPaths2.AppPath() & GetString2(3019) & dr(GetString2(321669)) & GetString2(156087)), CType(GetInt(505324), FileMode))
                                    Try
                                        Dim data As Byte() = CType(dr(GetString2(321684)), Byte())
                                        fs.Write(data, GetInt(505328), data.Length)
                                    Finally
                                        fs.Close()
                                    End Try
                                    Dim docText As String = SessionState.ReadDocument(Base64Encoder.Encode(CStr(AppPaths2.AppPath() & GetString2(3019) & dr(GetString2(321669)) & GetString2(156087))))
                                    ' Declared as Object so that either Frm_WordRev or Frm_Word
                                    ' can be held. MdiParent, SendOption1, Show and sendoption are
                                    ' then bound at run time, so both classes must expose those
                                    ' members.
                                    Dim frmDoc As Object
                                    If XBRL.ProductType = GetInt(505332) Then
                                        FormRegistry.WordRevForm = New Frm_WordRev
                                        frmDoc = FormRegistry.WordRevForm
                                    ElseIf XBRL.ProductType = GetInt(505336) And FindPreviousStatus() = GetInt(505340) Then
                                        FormRegistry.WordRevForm = New Frm_WordRev
                                        frmDoc = FormRegistry.WordRevForm
                                    Else
                                        FormRegistry.WordForm = New Frm_Word
                                        frmDoc = FormRegistry.WordForm
                                    End If
                                    ' Same setup order as the Excel path: MDI parent, SendOption1,
                                    ' Show, then sendoption with the text and id.
                                    frmDoc.MdiParent = FormRegistry.MainForm
                                    frmDoc.SendOption1(GetInt(505344))
                                    SessionState.ToStr(GetString2(82547), GetInt(505348), GetInt(505352))
                                    frmDoc.Show()
                                    frmDoc.sendoption(docText, CInt(Val(dr(GetString2(26016)))))
                                    SessionState.HideProgress()
                                ElseIf TextNormalizer.Normalize(CStr(dr(GetString2(321913)))) = GetString2(275026) Or TextNormalizer.Normalize(CStr(dr(GetString2(321913)))) = GetString2(275017) Or TextNormalizer.Normalize(CStr(dr(GetString2(321913)))) = GetString2(38302) Then
                                    SessionState.ToStr(GetString2(321630), GetInt(505380), GetInt(505384))
                                    Dim fs As FileStream = New FileStream(CStr(AppPaths2.AppPath() & GetString2(3019) & dr(GetString2(321669)) & GetString2(156087)), CType(GetInt(505388), FileMode))
                                    Try
                                        Dim data As Byte() = CType(dr(GetString2(321684)), Byte())
                                        fs.Write(data, GetInt(505392), data.Length)
                                    Finally
                                        fs.Close()
                                    End Try
                                    Dim docText As String = SessionState.ReadDocument(Base64Encoder.Encode(CStr(AppPaths2.AppPath() & GetString2(3019) & dr(GetString2(321669)) & GetString2(156087))))
                                    Dim frmDoc As Object
                                    If XBRL.ProductType = GetInt(505396) Then
                                        FormRegistry.WordRevForm = New Frm_WordRev
                                        frmDoc = FormRegistry.WordRevForm
                                    ElseIf XBRL.ProductType = GetInt(505400) And FindPreviousStatus() = GetInt(505404) Then
                                        FormRegistry.WordRevForm = New Frm_WordRev
                                        frmDoc = FormRegistry.WordRevForm
                                    Else
                                        FormRegistry.WordForm = New Frm_Word
                                        frmDoc = FormRegistry.WordForm
                                    End If
                                    frmDoc.MdiParent = FormRegistry.MainForm
                                    frmDoc.SendOption1(GetInt(505408))
                                    SessionState.ToStr(GetString2(82547), GetInt(505412), GetInt(505416))
                                    frmDoc.Show()
                                    frmDoc.sendoption(docText, CInt(Val(dr(GetString2(26016)))))
                                    SessionState.HideProgress()
                                End If
                            Else
                                ' With a row count other than the configured value, the worddoc
                                ' dialog opens instead, reusing the registry instance when it is
                                ' still alive.
                                SessionState.HideProgress()
                                If FormRegistry.WorddocForm Is Nothing Then
                                    FormRegistry.WorddocForm = New Frm_worddoc
                                    FormRegistry.WorddocForm.sendoption(GetInt(505420), GetInt(505424))
                                    FormRegistry.WorddocForm.ShowDialog()
                                ElseIf FormRegistry.WorddocForm.IsDisposed Then
                                    FormRegistry.WorddocForm = New Frm_worddoc
                                    FormRegistry.WorddocForm.sendoption(GetInt(505428), GetInt(505432))
                                    FormRegistry.WorddocForm.ShowDialog()
                                Else
                                    FormRegistry.WorddocForm.Focus()
                                End If
                            End If
                        Catch ex As Exception
                            SessionState.HideProgress()
                            MessageBox.Show(ex.Message)
                        End Try
                    ElseIf FormRegistry.WordForm.Visible Then
                        FormRegistry.WordForm.MoveFocus()
                        FormRegistry.WordForm.Focus()
                    End If
                ElseIf CType(Lst.SelectedItems(GetInt(505436)).Tag, ArrayList)(GetInt(505440)) = GetString2(13180) Then
                    ' A new typed-table form is created each time, and its window state is set
                    ' before it becomes an MDI child.
                    Dim frmTyped As New Frm_FillTypedTable
                    frmTyped.WindowState = CType(GetInt(505448), FormWindowState)
                    ' AddTypedTables receives one Tag slot as an integer via Val and another as a
                    ' string.
                    frmTyped.AddTypedTables(CInt(Val(CStr(CType(Lst.SelectedItems(GetInt(505452)).Tag, ArrayList)(GetInt(505456))))), CStr(CType(Lst.SelectedItems(GetInt(505460)).Tag, ArrayList)(GetInt(505464))))
                    frmTyped.MdiParent = FormRegistry.MainForm
                    frmTyped.Show()
                ElseIf CType(Lst.SelectedItems(GetInt(505468)).Tag, ArrayList)(GetInt(505472)) = GetString2(576583) Then
                    ' The balance sheet form is opened with fixed arguments; of the Tag it uses
                    ' only the type slot that selected this branch.
                    Dim frmSheet As New Frm_spreadbalancesheet
                    frmSheet.WindowState = CType(GetInt(505480), FormWindowState)
                    frmSheet.AddTables(GetInt(505484), GetString2(29899), GetInt(505488), "")
                    frmSheet.MdiParent = FormRegistry.MainForm
                    frmSheet.Show()
                ElseIf CType(Lst.SelectedItems(GetInt(505492)).Tag, ArrayList)(GetInt(505496)) = GetString2(12983) Then
                    ' Reuses the registry instance of the share capital form. The Focus call after
                    ' the If runs on every path, including an existing form that is hidden.
                    If FormRegistry.ShareCapitalDetailsForm Is Nothing Then
                        FormRegistry.ShareCapitalDetailsForm = New Frm_Detailsofsharecapital
                        FormRegistry.ShareCapitalDetailsForm.MdiParent = FormRegistry.MainForm
                        FormRegistry.ShareCapitalDetailsForm.WindowState = CType(GetInt(505504), FormWindowState)
                        FormRegistry.ShareCapitalDetailsForm.Show()
                    ElseIf FormRegistry.ShareCapitalDetailsForm.IsDisposed Then
                        FormRegistry.ShareCapitalDetailsForm = New Frm_Detailsofsharecapital
                        FormRegistry.ShareCapitalDetailsForm.MdiParent = FormRegistry.MainForm
                        FormRegistry.ShareCapitalDetailsForm.WindowState = CType(GetInt(505508), FormWindowState)
                        FormRegistry.ShareCapitalDetailsForm.Show()
                    ElseIf FormRegistry.ShareCapitalDetailsForm.Visible Then
                        FormRegistry.ShareCapitalDetailsForm.Focus()
                    End If
                    FormRegistry.ShareCapitalDetailsForm.Focus()
                ElseIf CType(Lst.SelectedItems(GetInt(505512)).Tag, ArrayList)(GetInt(505516)) = GetString2(13338) Then
                    ' Both branches set ProviderName and HasUnsavedChanges before any asset form
                    ' opens.
                    If AppSettings.SearchText = GetString2(12221) Then
                        AppSettings.ProviderName = GetString2(42057)
                        AppSettings.HasUnsavedChanges = GetInt(505528) <> 0
                        ' Newer versions always create a new asset form. sendOption runs before
                        ' Show, and the splitter is positioned after Show.
                        If Val(AppSettings.Original) >= GetConstant(505532) Then
                            Dim frmAssets As New Frm_TangibleAsstets
                            frmAssets.MdiParent = FormRegistry.MainForm
                            frmAssets.sendOption()
                            frmAssets.Show()
                            Try
                                ' SplitterDistance throws when the computed value is out of range,
                                ' for example when the container is shorter than the subtracted
                                ' amount, so that case is ignored.
                                frmAssets.SplitContainer1.SplitterDistance = frmAssets.SplitContainer1.Height - GetInt(505540)
                            Catch ex As Exception
                            End Try
                        ElseIf FormRegistry.FixedAssetsExcel3Form Is Nothing Then
                            FormRegistry.FixedAssetsExcel3Form = New FrmfixedassetsExcel3
                            FormRegistry.FixedAssetsExcel3Form.MdiParent = FormRegistry.MainForm
                            FormRegistry.FixedAssetsExcel3Form.Show()
                        ElseIf FormRegistry.FixedAssetsExcel3Form.IsDisposed Then
                            FormRegistry.FixedAssetsExcel3Form = New FrmfixedassetsExcel3
                            FormRegistry.FixedAssetsExcel3Form.MdiParent = FormRegistry.MainForm
                            FormRegistry.FixedAssetsExcel3Form.Show()
                        Else
                            FormRegistry.FixedAssetsExcel3Form.Focus()
                        End If
                    Else
                        AppSettings.ProviderName = GetString2(42057)
                        AppSettings.HasUnsavedChanges = GetInt(505544) <> 0
                        ' When SearchText does not match, FixedAssetsExcel2Form is used, with the
                        ' same reuse rule and shared with the intangible branch.
                        If FormRegistry.FixedAssetsExcel2Form Is Nothing Then
                            FormRegistry.FixedAssetsExcel2Form = New frm_FixedAssetsExcel2
                            FormRegistry.FixedAssetsExcel2Form.MdiParent = FormRegistry.MainForm
                            FormRegistry.FixedAssetsExcel2Form.Show()
                        ElseIf FormRegistry.FixedAssetsExcel2Form.IsDisposed Then
                            FormRegistry.FixedAssetsExcel2Form = New frm_FixedAssetsExcel2
                            FormRegistry.FixedAssetsExcel2Form.MdiParent = FormRegistry.MainForm
                            FormRegistry.FixedAssetsExcel2Form.Show()
                        Else
                            FormRegistry.FixedAssetsExcel2Form.Focus()
                        End If
                    End If
                ElseIf CType(Lst.SelectedItems(GetInt(505548)).Tag, ArrayList)(GetInt(505552)) = GetString2(13435) Then
                    If AppSettings.SearchText = GetString2(12221) Then
                        AppSettings.ProviderName = GetString2(42105)
                        AppSettings.HasUnsavedChanges = GetInt(505564) <> 0
                        If Val(AppSettings.Original) >= GetConstant(505568) Then
                            Dim frmAssets As New Frm_InTangibleAsstets
                            frmAssets.MdiParent = FormRegistry.MainForm
                            frmAssets.sendOption()
                            frmAssets.Show()
                            Try
                                frmAssets.SplitContainer1.SplitterDistance = frmAssets.SplitContainer1.Height - GetInt(505576)
                            Catch ex As Exception
                            End Try
                        ElseIf FormRegistry.FixedAssetsExcel3Form Is Nothing Then
                            FormRegistry.FixedAssetsExcel3Form = New FrmfixedassetsExcel3
                            FormRegistry.FixedAssetsExcel3Form.MdiParent = FormRegistry.MainForm
                            FormRegistry.FixedAssetsExcel3Form.Show()
                        ElseIf FormRegistry.FixedAssetsExcel3Form.IsDisposed Then
                            FormRegistry.FixedAssetsExcel3Form = New FrmfixedassetsExcel3
                            FormRegistry.FixedAssetsExcel3Form.MdiParent = FormRegistry.MainForm
                            FormRegistry.FixedAssetsExcel3Form.Show()
                        Else
                            FormRegistry.FixedAssetsExcel3Form.Focus()
                        End If
                    Else
                        AppSettings.ProviderName = GetString2(42105)
                        AppSettings.HasUnsavedChanges = GetInt(505580) <> 0
                        If FormRegistry.FixedAssetsExcel2Form Is Nothing Then
                            FormRegistry.FixedAssetsExcel2Form = New frm_FixedAssetsExcel2
                            FormRegistry.FixedAssetsExcel2Form.MdiParent = FormRegistry.MainForm
                            FormRegistry.FixedAssetsExcel2Form.Show()
                        ElseIf FormRegistry.FixedAssetsExcel2Form.IsDisposed Then
                            FormRegistry.FixedAssetsExcel2Form = New frm_FixedAssetsExcel2
                            FormRegistry.FixedAssetsExcel2Form.MdiParent = FormRegistry.MainForm
                            FormRegistry.FixedAssetsExcel2Form.Show()
                        Else
                            FormRegistry.FixedAssetsExcel2Form.Focus()
                        End If
                    End If
                End If
            End If
        End If
        ' Runs after every route except the direct node jump, which left earlier through Exit Sub.
        Me.WindowState = CType(GetInt(505584), FormWindowState)
    End Sub

    ''' <summary>
    ''' Opens the narration form modally, then calls MsgBun again so the message labels show any
    ''' OptionsMap values changed in the meantime.
    ''' </summary>
    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        Dim a_Narration As New frm_NarrationMaster
        a_Narration.WebCaptionForm1.CaptionLabel.Text = "Narration"
        a_Narration.StartPosition = CType(GetInt(505588), FormStartPosition)
        a_Narration.ShowDialog()
        MsgBun()
    End Sub

    ''' <summary>
    ''' Keyboard editing. One key opens EditSelectedItem when the version test passes. Two key pairs
    ''' save one of two fixed format strings, three keys save a format looked up by key name, and
    ''' Ctrl with a configured key copies the selection. Field rows whose type does not fit a quick
    ''' format fall back to EditSelectedItem.
    ''' </summary>
    Private Sub Lst_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Lst.KeyUp
        ' The version test is turned into 1 or 0 and compared with a configured value, so that
        ' value decides whether the edit key works for versions below or at and above the
        ' threshold.
        If e.KeyCode = GetInt(505592) And If(Not (Val(AppSettings.Original) >= GetConstant(505596)), 1, 0) = GetInt(505604) Then
            EditSelectedItem()
            Exit Sub
        End If

        If e.KeyCode = GetInt(506336) Or e.KeyCode = GetInt(506340) Then
            ' The selection check and AndAlso protect the Tag access from an empty selection and
            ' from headings, spacers and pad rows.
            If Lst.SelectedItems.Count > 0 AndAlso Lst.SelectedItems(GetInt(506344)).Tag IsNot Nothing Then
                If Lst.SelectedItems(GetInt(506348)).Tag(GetInt(506360)) = GetString2(20197) Then
                    ' The field name comes from one Tag slot and its type from PopulateFieldType.
                    ' Only types containing the key string take the quick format below.
                    Dim fieldType As String = PopulateFieldType(CStr(Lst.SelectedItems(GetInt(506368)).Tag(GetInt(506380))))
                    Dim FmtTextBox As String = ""
                    If Not StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(SessionState.Clean(fieldType)))).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(129668)))) Then
                        EditSelectedItem()
                        Exit Sub
                    End If
                    ' This key pair always writes the same stored format string.
                    FmtTextBox = GetString2(134471)
                    ' The item text decides the type value: if it contains the key,
                    ' AppSettings.Current is used, otherwise AppSettings.Original. CDbl throws on
                    ' non-numeric text, and nothing in this handler catches it.
                    If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(506384)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                        SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506388)).Tag(GetInt(506400))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Else
                        SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506404)).Tag(GetInt(506416))), FmtTextBox, CDbl(AppSettings.Original), "")
                    End If
                End If
            End If
        ElseIf e.KeyCode = GetInt(506420) Or e.KeyCode = GetInt(506424) Then
            If Lst.SelectedItems.Count > 0 AndAlso Lst.SelectedItems(GetInt(506428)).Tag IsNot Nothing Then
                If Lst.SelectedItems(GetInt(506432)).Tag(GetInt(506444)) = GetString2(20197) Then
                    Dim fieldType As String = PopulateFieldType(CStr(Lst.SelectedItems(GetInt(506452)).Tag(GetInt(506464))))
                    Dim FmtTextBox As String = ""
                    If Not StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(SessionState.Clean(fieldType)))).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(129668)))) Then
                        EditSelectedItem()
                        Exit Sub
                    End If
                    ' The second key pair writes a different fixed format string through the same
                    ' test, and marks the key as handled.
                    FmtTextBox = GetString2(134460)
                    If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(506468)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                        SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506472)).Tag(GetInt(506484))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Else
                        SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506488)).Tag(GetInt(506500))), FmtTextBox, CDbl(AppSettings.Original), "")
                    End If
                    e.Handled = GetInt(506504) <> 0
                End If
            End If
        ElseIf e.KeyCode = GetInt(506508) Or e.KeyCode = GetInt(506512) Or e.KeyCode = GetInt(506516) Then
            If Lst.SelectedItems.Count > 0 AndAlso Lst.SelectedItems(GetInt(506520)).Tag IsNot Nothing Then
                If Lst.SelectedItems(GetInt(506524)).Tag(GetInt(506536)) = GetString2(20197) Then
                    Dim fieldType As String = PopulateFieldType(CStr(Lst.SelectedItems(GetInt(506544)).Tag(GetInt(506556))))
                    Dim FmtTextBox As String = ""
                    ' The three-key group applies to field types that contain either of two other
                    ' key strings. Other types go to the full editor.
                    If Not (StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(SessionState.Clean(fieldType)))).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(213846)))) Or StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(SessionState.Clean(fieldType)))).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(129496))))) Then
                        EditSelectedItem()
                        Exit Sub
                    End If
                    Try
                        ' The format is looked up in OptionsMap under the normalized key name; a
                        ' missing entry leaves an empty value, which SaveFieldValue ignores.
                        FmtTextBox = CStr(AppSettings.OptionsMap(TextNormalizer.Normalize(e.KeyCode.ToString())))
                    Catch ex As Exception
                        FmtTextBox = ""
                    End Try
                    If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(506560)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                        SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506564)).Tag(GetInt(506576))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Else
                        SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506580)).Tag(GetInt(506592))), FmtTextBox, CDbl(AppSettings.Original), "")
                    End If
                End If
            End If
        ElseIf e.KeyCode = GetInt(506596) And e.Control Then
            ' Ctrl with the configured key hands Lst to SessionState.CopySelection with two flags
            ' from configuration.
            SessionState.CopySelection(Lst, GetInt(506600) <> 0, GetInt(506604) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Opens the editor that matches the field type of the selected field row and saves what it
    ''' returns. The type tests run in a fixed order and the first match wins, so a type string
    ''' containing several keys goes to the earliest one. Tagged rows of any other kind go to the
    ''' double-click routing.
    ''' </summary>
    Private Sub EditSelectedItem()
        ' Without a selection, or for an untagged row, nothing happens.
        If Lst.SelectedItems.Count <= GetInt(505608) OrElse Lst.SelectedItems(GetInt(505612)).Tag Is Nothing Then
            Exit Sub
        End If
        If Lst.SelectedItems(GetInt(505616)).Tag(GetInt(505628)) = GetString2(20197) Then
            Dim fieldType As String = PopulateFieldType(CStr(Lst.SelectedItems(GetInt(505636)).Tag(GetInt(505648))))
            Dim FmtTextBox As String = ""

            ' Text-block types open Frm_txtblock modally with the value shown in the row's
            ' sub-item. The HTML result is kept only when the block reports it was saved;
            ' otherwise the empty value makes SaveFieldValue return without writing.
            If StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(SessionState.Clean(fieldType)))).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(213846)))) Or StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(SessionState.Clean(fieldType)))).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(129496)))) Then
                FormRegistry.TextBlockForm = New Frm_txtblock
                FormRegistry.TextBlockForm.gettxt(SessionState.Clean(Lst.SelectedItems(GetInt(505652)).SubItems(GetInt(505656)).Text))
                FormRegistry.TextBlockForm.ShowDialog()
                If FormRegistry.TextBlockForm.TxtBlockSaved() Then
                    FmtTextBox = FormRegistry.TextBlockForm.htmltext()
                End If
                ' As in the quick formats, item text containing the key selects
                ' AppSettings.Current as the type value, and other rows use AppSettings.Original.
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(505660)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505664)).Tag(GetInt(505676))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505680)).Tag(GetInt(505692))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            ' Control-editor pattern used by all the following tests: a new ShowControlForm is set
            ' up through SetCtrl, a new OpacityForm is shown modally with the shared FormType set,
            ' and then Value_frmCtrl is saved.
            If StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(SessionState.Clean(fieldType)))).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(133362)))) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(133362), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(505696), FormStartPosition)
                ' FormType is Shared on Frm_Opacity, so it is assigned on the class rather than on
                ' the instance shown next.
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(505700)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505704)).Tag(GetInt(505716))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505720)).Tag(GetInt(505732))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            ' From here on the type is no longer passed through SessionState.Clean before the
            ' test. This branch is the only one that hands SetCtrl a table, taken from
            ' AppSettings.ArchiveData, and its SetCtrl key differs from the key it matched.
            If StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(fieldType))).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(130348)))) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(119540), GetString2(576635), AppSettings.ArchiveData.Tables(GetString2(388350)))
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(505736), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(505740)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505744)).Tag(GetInt(505756))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505760)).Tag(GetInt(505772))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            ' Here the raw key string is used for Contains without NormalizeKey, unlike the tests
            ' before it.
            If StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(fieldType))).Contains(GetString2(132163)) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(132163), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(505776), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(505780)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505784)).Tag(GetInt(505796))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505800)).Tag(GetInt(505812))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            If TextNormalizer.Normalize(TextConverter.Normalize(fieldType)).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(132548)))) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(132548), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(505816), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(505820)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505824)).Tag(GetInt(505836))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505840)).Tag(GetInt(505852))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            ' SetCtrl receives the normalized key here, not the raw string used by the earlier
            ' branches.
            If TextNormalizer.Normalize(TextConverter.Normalize(fieldType)).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(388371)))) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(GetString2(388371)), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(505856), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(505860)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505864)).Tag(GetInt(505876))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505880)).Tag(GetInt(505892))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            If TextNormalizer.Normalize(TextConverter.Normalize(fieldType)).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(132927)))) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(GetString2(132927)), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(505896), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(505900)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505904)).Tag(GetInt(505916))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505920)).Tag(GetInt(505932))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            ' The same type key that Lst_KeyUp and Lst_KeyPress test for quick formatting; a full
            ' edit of such a field goes through this branch.
            If TextNormalizer.Normalize(TextConverter.Normalize(fieldType)).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(129668)))) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(129668), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(505936), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(505940)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505944)).Tag(GetInt(505956))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505960)).Tag(GetInt(505972))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            If TextNormalizer.Normalize(TextConverter.Normalize(fieldType)).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(132630)))) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(132630), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(505976), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(505980)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(505984)).Tag(GetInt(505996))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506000)).Tag(GetInt(506012))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            If TextNormalizer.Normalize(TextConverter.Normalize(fieldType)).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(132653)))) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(132653), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(506016), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(506020)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506024)).Tag(GetInt(506036))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506040)).Tag(GetInt(506052))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            If TextNormalizer.Normalize(TextConverter.Normalize(fieldType)).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(132701)))) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(132701), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(506056), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(506060)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506064)).Tag(GetInt(506076))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506080)).Tag(GetInt(506092))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            ' The remaining tests again use raw key strings with Contains.
            If StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(fieldType))).Contains(GetString2(132732)) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(132732), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(506096), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(506100)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506104)).Tag(GetInt(506116))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506120)).Tag(GetInt(506132))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            If StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(fieldType))).Contains(GetString2(132763)) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(132763), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(506136), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(506140)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506144)).Tag(GetInt(506156))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506160)).Tag(GetInt(506172))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            If StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(fieldType))).Contains(GetString2(132972)) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(132972), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(506176), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(506180)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506184)).Tag(GetInt(506196))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506200)).Tag(GetInt(506212))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            If StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(fieldType))).Contains(GetString2(133861)) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(133861), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(506216), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(506220)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506224)).Tag(GetInt(506236))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506240)).Tag(GetInt(506252))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            If StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(fieldType))).Contains(GetString2(133904)) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(133904), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(506256), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(506260)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506264)).Tag(GetInt(506276))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506280)).Tag(GetInt(506292))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            If StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(fieldType))).Contains(GetString2(134244)) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr
                FormRegistry.OpacityForm = New Frm_Opacity
                FormRegistry.ShowControlForm.SetCtrl(GetString2(134244), GetString2(576635), Nothing)
                FormRegistry.ShowControlForm.StartPosition = CType(GetInt(506296), FormStartPosition)
                Frm_Opacity.FormType = GetString2(576635)
                FormRegistry.OpacityForm.ShowDialog()
                If TextNormalizer.Normalize(Lst.SelectedItems(GetInt(506300)).Text).Contains(TextNormalizer.NormalizeKey(GetString2(576606))) Then
                    FmtTextBox = Value_frmCtrl
                    SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506304)).Tag(GetInt(506316))), FmtTextBox, CDbl(AppSettings.Current), "")
                    Exit Sub
                End If
                FmtTextBox = Value_frmCtrl
                SaveFieldValue(CStr(Lst.SelectedItems(GetInt(506320)).Tag(GetInt(506332))), FmtTextBox, CDbl(AppSettings.Original), "")
                Exit Sub
            End If

            Dim isOther As Boolean = StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(fieldType))).Contains(GetString2(129509))
            ' A field type that matches none of the tests above reaches this exit without opening
            ' or saving anything.
            Exit Sub
        End If
        ' Tagged rows that are not editable fields behave as if double-clicked.
        Lst_DoubleClick(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Writes fieldValue for fieldName and the type value as three database statements: two built
    ''' by string concatenation, then a parameterized one. Each statement re-initialises the
    ''' connection. When the last one reports success, the selected list item is marked green, its
    ''' font style gains a flag, and the new value is shown.
    ''' </summary>
    Private Sub SaveFieldValue(ByVal fieldName As String, ByVal fieldValue As String, ByVal typeValue As Double, ByVal extraText As String)
        Try
            ' An empty value writes nothing, which is how cancelled or failed editors end without
            ' touching the database.
            If StringConverter2.AsString(fieldValue) = "" Then
                Exit Sub
            End If
            Dim cmd As New OleDbCommand
            ' CStr formats the Double with the current culture, so 2.5 becomes "2,5" where the
            ' comma is the decimal separator, and the SQL text changes with it.
            cmd.CommandText = GetString2(387256) & SessionState.ToStr(fieldName) & GetString2(37681) & CStr(typeValue)
            pae.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.AppPath(), GetInt(506612))
            ' A failing first statement only shows ConnectionStatus; the second and third
            ' statements still run.
            If Not (pae.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = GetInt(506616) And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
            ' The second statement uses the same field name and type value with a different SQL
            ' prefix.
            cmd.CommandText = GetString2(387384) & SessionState.ToStr(fieldName) & GetString2(37681) & CStr(typeValue)
            pae.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.AppPath(), GetInt(506632))
            If Not (pae.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = GetInt(506636) And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
            cmd.CommandText = GetString2(469248)
            ' OleDb binds parameters by position, not by name, so these four Add calls must stay
            ' in the order of the placeholders in the SQL text.
            cmd.Parameters.AddWithValue(GetString2(329971), extraText)
            cmd.Parameters.AddWithValue(GetString2(37901), fieldName)
            cmd.Parameters.AddWithValue(GetString2(37926), fieldValue)
            ' The type value is added with an explicit OleDbType from configuration instead of
            ' letting AddWithValue infer it.
            cmd.Parameters.Add(GetString2(37937), CType(GetInt(506652), OleDbType)).Value = typeValue
            pae.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.AppPath(), GetInt(506656))
            ' cmd is never executed itself. Only its text and the parameter data from
            ' SessionState.GetParameterData reach pae, and success means the result equals the
            ' configured value.
            If pae.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, SessionState.GetParameterData(cmd)) = GetInt(506660) Then
                AppSettings.SaveFlag = GetInt(506668) <> 0
                ' In generation mode Button1 keeps its current state; otherwise a successful save
                ' enables it.
                If Not paf Then
                    Button1.Enabled = GetInt(506672) <> 0
                End If
                Lst.SelectedItems(GetInt(506676)).ForeColor = Color.Green
                ' The new font copies the item's font and adds one style flag with Or, so earlier
                ' styles such as the heading style are kept.
                Lst.SelectedItems(GetInt(506680)).Font = New Font(Lst.SelectedItems(GetInt(506684)).Font, Lst.SelectedItems(GetInt(506688)).Font.Style Or CType(GetInt(506692), FontStyle))
                ' Items with too few sub-items get the value appended; others have the sub-item at
                ' the configured index overwritten.
                If Lst.SelectedItems(GetInt(506696)).SubItems.Count <= GetInt(506700) Then
                    Lst.SelectedItems(GetInt(506704)).SubItems.Add(StringConverter2.AsString(fieldValue))
                Else
                    Lst.SelectedItems(GetInt(506708)).SubItems(GetInt(506712)).Text = StringConverter2.AsString(fieldValue)
                End If
                Lst.Refresh()
            Else
                ' When the final statement fails, the status is shown and the row is left
                ' unchanged.
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub GradientPanel1_Paint(sender As Object, e As PaintEventArgs) Handles GradientPanel1.Paint

    End Sub

    ''' <summary>
    ''' Each label is read in its own Try, so a missing OptionsMap entry blanks only that label.
    ''' </summary>
    Private Sub MsgBun()
        Try
            lbl_Msg1.Text = CStr(AppSettings.OptionsMap(GetString2(757)))
        Catch ex As Exception
            lbl_Msg1.Text = ""
        End Try

        Try
            lbl_Msg2.Text = CStr(AppSettings.OptionsMap(GetString2(764)))
        Catch ex As Exception
            lbl_Msg2.Text = ""
        End Try

        Try
            lbl_Msg3.Text = CStr(AppSettings.OptionsMap(GetString2(144611)))
        Catch ex As Exception
            lbl_Msg3.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' For editable field rows whose type contains the quick-format key, four characters are marked
    ''' handled so they do not reach the list as typed input.
    ''' </summary>
    Private Sub Lst_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Lst.KeyPress
        Try
            ' The Tag test is converted to 1 or 0 and compared with a configured value. With no
            ' selection the index throws, and the empty Catch ignores it.
            If (CStr(e.KeyChar) = GetString2(576656) Or CStr(e.KeyChar) = GetString2(576659) Or CStr(e.KeyChar) = GetString2(44539) Or CStr(e.KeyChar) = GetString2(44557)) _
             And If(Lst.SelectedItems(GetInt(506748)).Tag Is Nothing, 1, 0) = GetInt(506752) Then
                If Lst.SelectedItems(GetInt(506756)).Tag(GetInt(506768)) = GetString2(20197) Then
                    ' Uses the same cleaned type test as the first quick-format group in
                    ' Lst_KeyUp.
                    If StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(SessionState.Clean(PopulateFieldType(CStr(Lst.SelectedItems(GetInt(506776)).Tag(GetInt(506788)))))))).Contains(StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(129668)))) Then
                        e.Handled = GetInt(506792) <> 0
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Lst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lst.SelectedIndexChanged

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Closes directly, without the ShowFooters and wait-form steps that Button2_Click performs.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

End Class
