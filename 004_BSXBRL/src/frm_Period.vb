' Lets the user choose a processing period (start and end date) and a document schema, and saves
' them as option rows in the DbOPT table, keyed by Bind (the option name) and Cind
' (AppSettings.Original). SendOption fills the controls from a DataTable of those rows. The form's
' Load event sets the radios and panels from AppSettings.ReportKind and AppSettings.StatusMessage.
' The radio handlers then confirm or undo schema changes. Button1 validates the dates and writes
' four rows in a fixed order, delete then insert for each: start date, end date, TipoDoc and
' ConId. The periodSaved flag makes closing the form reload the session.
Imports System.Data.OleDb
Imports App

Public Class frm_Period
    ''' <summary>
    ''' Remote connection used for every DbOPT write; it is initialised in Button1 just before the
    ''' first statement.
    ''' </summary>
    Dim serverClient As New RemoteClass.RemoteServer
    Dim dataAdapter As OleDbDataAdapter
    Dim formDataSet As New DataSet
    ''' <summary>
    ''' Set when the loaded schema is "Ind.As.", so the Ind.As. change handler does not ask again
    ''' for a choice that was already stored.
    ''' </summary>
    Dim savedAsIndas As Boolean = False
    ''' <summary>
    ''' Set when the loaded schema is "Nuova"; it suppresses the confirmation in
    ''' RadBtn_NewVersion_CheckedChanged.
    ''' </summary>
    Dim savedAsNewVersion As Boolean = False
    ''' <summary>
    ''' True from construction until Load finishes its try block. SendOption sets it back to True
    ''' and does not clear it. While it is True, RadBtn_Indas_CheckedChanged returns at once, so
    ''' control changes made during loading raise no dialogs.
    ''' </summary>
    Dim isLoading As Boolean = True
    ''' <summary>
    ''' Becomes True only after Button1 reaches the TipoDoc step; FormClosing reads it to decide
    ''' whether to reload the session.
    ''' </summary>
    Dim periodSaved As Boolean = False

    ''' <summary>
    ''' Closes without saving; periodSaved stays False, so FormClosing does not reload.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates the form, then writes the options. Each write step runs only if
    ''' AppSettings.ConnectionStatus is empty after the previous one, so the first failure stops the
    ''' chain. Rows already written stay in place.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' Under the "CI" schema one of the two version radios must be chosen, otherwise nothing is
        ' saved.
        If RadBtn_CI.Checked = True Then
            If (RadBtn_NewVersion.Checked = False) And (RadBtn_OldVersion.Checked = False) Then
                Dim r As DialogResult = MessageBox.Show("Selezionare la versione del cifrario.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If

        ' The start date is compared with 1 January of AppSettings.Current; both dates are
        ' converted to numbers by DateToNumber first.
        Dim yearStart As New DateTime(CInt(AppSettings.Current), 1, 1)
        Dim yearNumber As Decimal = New Decimal(CDbl(WebControlCS.UtilHelper.DateToNumber(yearStart)))
        Dim startNumber As New Decimal(CDbl(WebControlCS.UtilHelper.DateToNumber(dte_start.Value)))
        Dim endNumber As New Decimal(CDbl(WebControlCS.UtilHelper.DateToNumber(dte_end.Value)))

        If yearNumber > startNumber Then
            If AppSettings.Original = "2017" Then
                ' Example: with Current "2019" the message points to the exercise "2018 - 2019",
                ' built from Current minus 1 and Current.
                Dim vresp As DialogResult = MessageBox.Show("La data iniziale non può essere precedente al 01/01/" & CStr(AppSettings.Current) & ". Per periodi anteriori al 01/01/" & CStr(AppSettings.Current) & " utilizzare l'esercizio " & (CDbl(AppSettings.Current) - 1).ToString() & " - " & CDbl(AppSettings.Current).ToString() & ".")
                Exit Sub
            End If
            If AppSettings.Original = "2018" Then
                Dim vresp As DialogResult = MessageBox.Show("La data iniziale non può essere precedente al 01/01/" & CStr(AppSettings.Current) & ". Per periodi anteriori al 01/01/" & CStr(AppSettings.Current) & " utilizzare l'esercizio " & (CDbl(AppSettings.Current) - 1).ToString() & " - " & CDbl(AppSettings.Current).ToString() & " e ripetere l'operazione.")
                Exit Sub
            End If
        Else
            If (startNumber > endNumber) Then
                Dim vresp As DialogResult = MessageBox.Show("La data iniziale è successiva alla data finale.")
                Exit Sub
            End If

            ' Opens the connection with the user id before any DELETE or INSERT is sent.
            serverClient.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetUserId(), 1)

            ' OleDb binds "?" placeholders by position, so parameters must stay in the order Bind,
            ' Bvar, Cind. Their names only serve to find them again below.
            Dim insertSql As String = "INSERT INTO DbOPT (Bind, Bvar, Cind) VALUES (?, ?, ?)"
            ' One command object is reused for all eight statements; only the parameter values
            ' change between steps.
            Dim mySqlCmd As New OleDbCommand()
            Dim bindParameter As OleDbParameter = mySqlCmd.Parameters.AddWithValue("@Bind", dte_start.Tag)
            ' The date is stored month first, with "/" replaced by the culture's date separator.
            ' Example: 5 March 2019 becomes "03/05/2019".
            Dim valueParameter As OleDbParameter = mySqlCmd.Parameters.AddWithValue("@Bvar", dte_start.Value.ToString("MM/dd/yyyy"))
            Dim yearParameter As OleDbParameter = mySqlCmd.Parameters.AddWithValue("@Cind", CDbl(AppSettings.Original))

            ' The delete before each insert leaves at most one row per Bind and Cind pair for this
            ' writer, so saving the same period twice does not create duplicates.
            Dim deleteStartResult As Object = serverClient.ExecuteNonQueryNew(AppSettings.Connection, CStr("DELETE FROM DbOPT WHERE Bind='" & dte_start.Tag & ("' AND Cind=" & AppSettings.Original)), AppSettings.ConnectionStatus, SessionState.PrepareCommand(mySqlCmd))
            Dim insertStartResult As Object = serverClient.ExecuteNonQueryNew(AppSettings.Connection, insertSql, AppSettings.ConnectionStatus, SessionState.PrepareCommand(mySqlCmd))

            If CStr(AppSettings.ConnectionStatus) = "" Then
                mySqlCmd.Parameters("@Bind").Value = dte_end.Tag
                mySqlCmd.Parameters("@Bvar").Value = dte_end.Value.ToString("MM/dd/yyyy")
                mySqlCmd.Parameters("@Cind").Value = CDbl(AppSettings.Original)
                Dim deleteEndResult As Object = serverClient.ExecuteNonQueryNew(AppSettings.Connection, CStr("DELETE FROM DbOPT WHERE Bind='" & dte_end.Tag & ("' AND Cind=" & AppSettings.Original)), AppSettings.ConnectionStatus, SessionState.PrepareCommand(mySqlCmd))
                Dim insertEndResult As Object = serverClient.ExecuteNonQueryNew(AppSettings.Connection, insertSql, AppSettings.ConnectionStatus, SessionState.PrepareCommand(mySqlCmd))

                ' From here Bind is reused for fixed option names instead of the pickers' tags.
                If CStr(AppSettings.ConnectionStatus) = "" Then
                    mySqlCmd.Parameters("@Bind").Value = "TipoDoc"
                    ' Picks the TipoDoc value. Under "CI" with AllowResize True, the current
                    ' ReportKind is kept whatever the user clicked. With AllowResize False, the
                    ' version radio decides between "Nuova" and "Vecchia". Any other schema radio
                    ' stores "Ind.As.".
                    If RadBtn_CI.Checked Then
                        If AppSettings.AllowResize And AppSettings.ReportKind = "Vecchia" Then
                            mySqlCmd.Parameters("@Bvar").Value = "Vecchia"
                        ElseIf AppSettings.AllowResize And AppSettings.ReportKind = "Nuova" Then
                            mySqlCmd.Parameters("@Bvar").Value = "Nuova"
                        ElseIf AppSettings.AllowResize = False And AppSettings.ReportKind = "Vecchia" Then
                            If RadBtn_NewVersion.Checked Then
                                mySqlCmd.Parameters("@Bvar").Value = "Nuova"
                            Else
                                mySqlCmd.Parameters("@Bvar").Value = "Vecchia"
                            End If
                        ElseIf AppSettings.AllowResize = False And AppSettings.ReportKind = "Nuova" Then
                            If RadBtn_NewVersion.Checked Then
                                mySqlCmd.Parameters("@Bvar").Value = "Nuova"
                            Else
                                mySqlCmd.Parameters("@Bvar").Value = "Vecchia"
                            End If
                        ElseIf AppSettings.AllowResize = False And AppSettings.ReportKind = "Ind.As." Then
                            If RadBtn_NewVersion.Checked Then
                                mySqlCmd.Parameters("@Bvar").Value = "Nuova"
                            Else
                                mySqlCmd.Parameters("@Bvar").Value = "Vecchia"
                            End If
                        ElseIf AppSettings.AllowResize And AppSettings.ReportKind = "Ind.As." Then
                            mySqlCmd.Parameters("@Bvar").Value = "Ind.As."
                        End If
                    Else
                        mySqlCmd.Parameters("@Bvar").Value = "Ind.As."
                    End If

                    ' From 2018 on, ReportKind takes the value just stored. Earlier years always
                    ' use "Vecchia": for example, Original "2017" with "Ind.As." chosen still sets
                    ' ReportKind to "Vecchia", although the DbOPT row says "Ind.As.".
                    If CDbl(AppSettings.Original) >= 2018 Then
                        AppSettings.ReportKind = CStr(mySqlCmd.Parameters("@Bvar").Value)
                    Else
                        AppSettings.ReportKind = "Vecchia"
                    End If

                    mySqlCmd.Parameters("@Cind").Value = CDbl(AppSettings.Original)
                    Dim deleteKindResult As Object = serverClient.ExecuteNonQueryNew(AppSettings.Connection, "DELETE FROM DbOPT WHERE Bind='TipoDoc' AND Cind=" & AppSettings.Original, AppSettings.ConnectionStatus, SessionState.PrepareCommand(mySqlCmd))
                    Dim insertKindResult As Object = serverClient.ExecuteNonQueryNew(AppSettings.Connection, insertSql, AppSettings.ConnectionStatus, SessionState.PrepareCommand(mySqlCmd))

                    If CStr(AppSettings.ConnectionStatus) = "" Then
                        ' ConId stores the checkbox state as "1" or "0". The same value is copied
                        ' into AppSettings.ColumnCount as 1 or 0.
                        mySqlCmd.Parameters("@Bind").Value = "ConId"

                        If WebCheckBox1.Checked Then
                            mySqlCmd.Parameters("@Bvar").Value = "1"
                        Else
                            mySqlCmd.Parameters("@Bvar").Value = "0"
                        End If
                        AppSettings.ColumnCount = CInt(CDbl(SessionState.Clean(mySqlCmd.Parameters("@Bvar").Value)))

                        mySqlCmd.Parameters("@Cind").Value = CDbl(AppSettings.Original)
                        Dim deleteIdResult As Object = serverClient.ExecuteNonQueryNew(AppSettings.Connection, "DELETE FROM DbOPT WHERE Bind='ConId' AND Cind=" & AppSettings.Original, AppSettings.ConnectionStatus, SessionState.PrepareCommand(mySqlCmd))
                        Dim insertIdResult As Object = serverClient.ExecuteNonQueryNew(AppSettings.Connection, insertSql, AppSettings.ConnectionStatus, SessionState.PrepareCommand(mySqlCmd))
                    End If
                    ' Runs once the TipoDoc step succeeded, whether or not the ConId write
                    ' succeeded. The cached export, import and draft data are cleared so they are
                    ' rebuilt for the new period.
                    periodSaved = True
                    AppSettings.ExportData = Nothing
                    AppSettings.ImportData = Nothing
                    AppSettings.DraftData = Nothing
                    ' Closing raises FormClosing, which reloads the session because periodSaved is
                    ' now True. The code below then still runs with the updated ReportKind.
                    Me.Close()

                    ' For "CI" with the "Nuova" kind, a follow-up dialog opens modally, and
                    ' IsRefreshing is left unchanged.
                    If RadBtn_CI.Checked And AppSettings.ReportKind = "Nuova" Then
                        Dim F_PopNewCI As New frm_PopNewCI
                        F_PopNewCI.StartPosition = FormStartPosition.CenterParent
                        Dim s As DialogResult = F_PopNewCI.ShowDialog()
                        Exit Sub
                    End If

                    ' Any kind other than "Vecchia" (in practice "Ind.As." here) asks for a
                    ' refresh.
                    If AppSettings.ReportKind <> "Vecchia" Then
                        AppSettings.IsRefreshing = True
                    End If

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Loads saved options into the controls. Rows are found with DataTable.Select on Bind and Cind
    ''' equal to Original, and only the first match is used. Missing or unreadable dates fall back
    ''' to defaults. Missing TipoDoc or ConId rows leave the controls as Load set them.
    ''' </summary>
    Public Sub SendOption(ByVal dt As DataTable)
        Try

            '---' data inizio

            Dim row() As DataRow = dt.Select("Bind='" & SessionState.ToStr(dte_start.Tag) & "' AND Cind=" & AppSettings.Original)
            ' Start date defaults to 1 January of Current. A stored value that CDate cannot
            ' convert uses the same default.
            If row.Length > 0 Then
                Try
                    dte_start.Value = CDate(row(0)("Bvar"))
                Catch ex As Exception
                    dte_start.Value = New DateTime(CInt(CDbl(AppSettings.Current)), 1, 1)
                End Try
            Else
                dte_start.Value = New DateTime(CInt(CDbl(AppSettings.Current)), 1, 1)
            End If

            '---' data fine

            row = dt.Select("Bind='" & SessionState.ToStr(dte_end.Tag) & "' AND Cind=" & AppSettings.Original)
            ' End date defaults to 31 December of Original, not of Current. Example: Current
            ' "2019" with Original "2019" gives 01/01/2019 to 31/12/2019.
            If row.Length > 0 Then
                Try
                    dte_end.Value = CDate(row(0)("Bvar"))
                Catch ex As Exception
                    dte_end.Value = New DateTime(CInt(CDbl(AppSettings.Original)), 12, 31)
                End Try
            Else
                dte_end.Value = New DateTime(CInt(CDbl(AppSettings.Original)), 12, 31)
            End If

            ' A failure to connect is reported through ShowError and does not stop loading the
            ' remaining options.
            Try
                SessionState.ShowError("Schema: " & AppSettings.ReportKind)
                RemoteServerConnection.Connect()
            Catch ex As Exception
                SessionState.ShowError("Errore schema: " & ex.Message)
            End Try

            row = dt.Select("Bind='TipoDoc' AND Cind=" & AppSettings.Original)

            ' Set before the radios are changed so RadBtn_Indas_CheckedChanged does not react to
            ' these programmatic changes.
            isLoading = True

            If row.Length > 0 Then
                ' The stored value is cleaned and normalised before comparing. Only "Vecchia" and
                ' "Nuova" select "CI"; any other text, including "Ind.As.", selects the Ind.As.
                ' layout and sets savedAsIndas.
                If CStr(TextNormalizer.Normalize(SessionState.Clean(row(0)("Bvar")))) = "Vecchia" Or CStr(TextNormalizer.Normalize(SessionState.Clean(row(0)("Bvar")))) = "Nuova" Then
                    RadBtn_CI.Checked = True
                    RadBtn_Indas.Checked = False
                    PanelCI.Visible = True
                    If CStr(TextNormalizer.Normalize(SessionState.Clean(row(0)("Bvar")))) = "Nuova" Then
                        RadBtn_NewVersion.Checked = True
                        savedAsNewVersion = True
                    Else
                        RadBtn_OldVersion.Checked = True
                    End If
                Else
                    savedAsIndas = True
                    RadBtn_Indas.Checked = True
                    WebCheckBox1.Visible = True
                    WebCheckBox1.Focus()
                    RadBtn_CI.Checked = False
                    PanelCI.Visible = False
                End If

                SessionState.ShowError("Tipo documento: " & CStr(TextNormalizer.Normalize(SessionState.Clean(row(0)("Bvar")))))
            End If

            row = dt.Select("Bind='ConId' AND Cind=" & AppSettings.Original)

            If row.Length > 0 Then
                ' Only "1" checks the box; any other stored text unchecks it.
                If CStr(TextNormalizer.Normalize(SessionState.Clean(row(0)("Bvar")))) = "1" Then
                    WebCheckBox1.Checked = True
                Else
                    WebCheckBox1.Checked = False
                End If
            End If

        Catch ex As Exception
            SessionState.ShowError("Errore nella lettura del periodo: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the session only after a save, so closing with Button2 or the window frame changes
    ''' nothing.
    ''' </summary>
    Private Sub frm_Elaborazione_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If periodSaved Then
            SessionState.Reload()
        End If
    End Sub

    Private Sub frm_Elaborazione_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WebCaptionForm1.CaptionLabel.Text = "Periodo di elaborazione"
        ' The group with the schema choice is shown only for years from 2018 on, matching the rule
        ' in Button1 that earlier years always use "Vecchia".
        If CDbl(AppSettings.Original) >= 2018 Then
            GroupBox1.Visible = True
        Else
            GroupBox1.Visible = False
        End If

        SessionState.ShowError("Tipo: " & AppSettings.ReportKind & " - " & AppSettings.StatusMessage)

        Try
            ' "Nuova" selects the new version and marks it as saved. "Vecchia" defers to
            ' StatusMessage: empty or "Nuova" selects the new version, "Vecchia" the old one, and
            ' "Ind.As." only shows the checkbox. Any other ReportKind switches to the Ind.As.
            ' layout.
            If AppSettings.ReportKind = "Nuova" Then
                PanelCI.Visible = True
                savedAsNewVersion = True
                RadBtn_NewVersion.Checked = True
            ElseIf AppSettings.ReportKind = "Vecchia" Then
                If AppSettings.StatusMessage = "" Then
                    PanelCI.Visible = True
                    RadBtn_NewVersion.Checked = True
                ElseIf AppSettings.StatusMessage = "Vecchia" Then
                    PanelCI.Visible = True
                    RadBtn_OldVersion.Checked = True
                ElseIf AppSettings.StatusMessage = "Nuova" Then
                    PanelCI.Visible = True
                    RadBtn_NewVersion.Checked = True
                ElseIf AppSettings.StatusMessage = "Ind.As." Then
                    WebCheckBox1.Visible = True
                    WebCheckBox1.Focus()
                End If
            Else
                PanelCI.Visible = False
                RadBtn_Indas.Checked = True
                savedAsIndas = True
                WebCheckBox1.Visible = True
                WebCheckBox1.Focus()
            End If
            ' Reached only if no exception occurred; after an error isLoading stays True and the
            ' Ind.As. change handler remains inactive.
            isLoading = False
        Catch ex As Exception
            Dim msgResult As MsgBoxResult = MsgBox("Errore: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Raised both when RadBtn_Indas gains and when it loses its check. Setting the radios inside
    ''' it can raise it again. Every error is silently ignored.
    ''' </summary>
    Private Sub RadBtn_Indas_CheckedChanged(sender As Object, e As EventArgs) Handles RadBtn_Indas.CheckedChanged
        Try
            If isLoading Then
                Exit Sub
            End If

            ' Outside printing and demo mode, the Ind.As. schema needs XBRL.CDKey in the licence
            ' list. Otherwise the user is told and moved back to "CI", and the branches below then
            ' run with "CI" checked.
            If AppSettings.IsPrinting = False And ListContainsChecker.Contains(FormRegistry.LicenseConfig.ar_Cd, XBRL.CDKey) = False And XBRL.IsDemo = False Then
                Dim licenseResult As DialogResult = MessageBox.Show("Schema non abilitato dalla licenza in uso.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
                RadBtn_CI.Checked = True
            End If

            ' Each branch compares the radio state with the stored ReportKind. With AllowResize
            ' True the stored schema wins and the user is only informed. With AllowResize False
            ' the user is asked and may switch. Example: stored "Nuova", Ind.As. clicked,
            ' AllowResize False; answering Yes keeps "CI", and No hides PanelCI and shows the
            ' checkbox.
            If RadBtn_Indas.Checked And AppSettings.ReportKind = "Ind.As." Then
                If Not savedAsIndas Then
                    If AppSettings.AllowResize Then
                        Dim r As DialogResult = MessageBox.Show("Lo schema del periodo verrà impostato su Ind.As.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        RadBtn_Indas.Checked = True
                        WebCheckBox1.Visible = True
                        WebCheckBox1.Focus()
                    ElseIf MessageBox.Show("Impostare lo schema del periodo su Ind.As.?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        RadBtn_Indas.Checked = True
                        WebCheckBox1.Visible = True
                        WebCheckBox1.Focus()
                    End If
                ElseIf PanelCI.Visible Then
                    PanelCI.Visible = False
                    WebCheckBox1.Visible = True
                    WebCheckBox1.Focus()
                End If
            ElseIf RadBtn_CI.Checked And AppSettings.ReportKind = "Ind.As." Then
                If AppSettings.AllowResize Then
                    Dim r As DialogResult = MessageBox.Show("Lo schema del periodo verrà impostato su Ind.As.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    RadBtn_Indas.Checked = True
                    WebCheckBox1.Visible = True
                    WebCheckBox1.Focus()
                ElseIf MessageBox.Show("Impostare lo schema del periodo su Ind.As.?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    RadBtn_Indas.Checked = True
                    WebCheckBox1.Visible = True
                    WebCheckBox1.Focus()
                Else
                    PanelCI.Visible = True
                    WebCheckBox1.Visible = False
                    RadBtn_NewVersion.Checked = True
                End If
            ElseIf RadBtn_Indas.Checked And AppSettings.ReportKind = "Nuova" Then
                If AppSettings.AllowResize Then
                    Dim r As DialogResult = MessageBox.Show("Lo schema del periodo verrà impostato su Cassa e Impegno.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    RadBtn_CI.Checked = True
                    PanelCI.Visible = True
                    WebCheckBox1.Visible = False
                ElseIf MessageBox.Show("Mantenere lo schema Cassa e Impegno (nuova versione)?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    RadBtn_CI.Checked = True
                Else
                    PanelCI.Visible = False
                    WebCheckBox1.Visible = True
                    WebCheckBox1.Focus()
                End If
            ElseIf RadBtn_Indas.Checked And AppSettings.ReportKind = "Vecchia" Then
                If AppSettings.AllowResize Then
                    Dim r As DialogResult = MessageBox.Show("Lo schema del periodo verrà impostato su Cassa e Impegno.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    RadBtn_CI.Checked = True
                    PanelCI.Visible = True
                    WebCheckBox1.Visible = False
                ElseIf MessageBox.Show("Mantenere lo schema Cassa e Impegno (vecchia versione)?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    RadBtn_CI.Checked = True
                    PanelCI.Visible = True
                    WebCheckBox1.Visible = False
                Else
                    RadBtn_Indas.Checked = True
                    PanelCI.Visible = False
                    WebCheckBox1.Visible = True
                    WebCheckBox1.Focus()
                End If
            ElseIf RadBtn_CI.Checked And (AppSettings.ReportKind = "Vecchia" Or AppSettings.ReportKind = "Nuova") Then
                PanelCI.Visible = True
                WebCheckBox1.Visible = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RadBtn_Indas_Click(sender As Object, e As EventArgs) Handles RadBtn_Indas.Click
    End Sub

    Private Sub RadBtn_CI_Click(sender As Object, e As EventArgs) Handles RadBtn_CI.Click
    End Sub

    ''' <summary>
    ''' Also raised when RadBtn_NewVersion loses its check, which is how the second branch sees
    ''' RadBtn_OldVersion checked. Both branches act only when ReportKind and StatusMessage agree on
    ''' the same version. With AllowResize True the radio is put back; otherwise answering No puts
    ''' it back.
    ''' </summary>
    Private Sub RadBtn_NewVersion_CheckedChanged(sender As Object, e As EventArgs) Handles RadBtn_NewVersion.CheckedChanged
        Try
            If RadBtn_NewVersion.Checked And AppSettings.ReportKind = "Vecchia" And AppSettings.StatusMessage = "Vecchia" Then
                If Not savedAsNewVersion Then
                    If AppSettings.AllowResize Then
                        Dim r As DialogResult = MessageBox.Show("Il periodo resta sulla vecchia versione del cifrario.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        RadBtn_OldVersion.Checked = True
                    ElseIf MessageBox.Show("Passare alla nuova versione del cifrario?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        RadBtn_OldVersion.Checked = True
                    End If
                End If
            ElseIf RadBtn_OldVersion.Checked And AppSettings.ReportKind = "Nuova" And AppSettings.StatusMessage = "Nuova" Then
                If AppSettings.AllowResize Then
                    Dim r As DialogResult = MessageBox.Show("Il periodo resta sulla nuova versione del cifrario.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    RadBtn_NewVersion.Checked = True
                ElseIf MessageBox.Show("Passare alla vecchia versione del cifrario?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    RadBtn_NewVersion.Checked = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help video with the system's default handler; failures to start it are ignored.
    ''' </summary>
    Private Sub HyperlinkVideo_Click(sender As Object, e As EventArgs) Handles HyperlinkVideo.Click
        Try
            Dim videoProcess As Process = Process.Start("https://video.example/periodo")
        Catch ex As Exception
        End Try
    End Sub

End Class
