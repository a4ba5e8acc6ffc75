' Shows the stored option values from AppSettings as pairs of Yes/No radio buttons and saves the
' user's choices. On save, the choices are written as a new row into the XBRLSETTINGS table
' through a RemoteServer instance, then copied back into AppSettings before the form closes. Load
' applies the theme and shows or hides groups based on DefaultDateFormat. It then calls
' RadButtonChecked to restore the selections, and finally enables or hides further groups based on
' AppSettings.Encoding. The backup-folder text box and its browse button are shown only while the
' location option is Yes. For the TEXTFILE XBRL type, they also require XBRL.ServerName to match
' the local machine name.
Imports RemoteClass
Imports App

Public Class Frm_OtherSettings
    Dim Option_type As Integer = 1
    ''' <summary>
    ''' One RemoteServer per form instance; Save_option initialises its connection and runs the
    ''' insert through it.
    ''' </summary>
    Dim Remo As New RemoteServer

    ''' <summary>
    ''' Replaces the default Option_type of 1 with the value the caller passes in.
    ''' </summary>
    Sub sendoption(ByVal ot As Integer)
        Option_type = ot
    End Sub
    ''' <summary>
    ''' Unchecks the partner button whenever this one becomes checked, so at most one button of the
    ''' pair is selected.
    ''' </summary>
    Private Sub RadBtn_Yes_Click(sender As Object, e As EventArgs) Handles RadBtn_Yes.Click
        If RadBtn_Yes.Checked Then
            RadBtn_No.Checked = False
        End If
    End Sub
    Private Sub RadBtn_No_Click(sender As Object, e As EventArgs) Handles RadBtn_No.Click
        If RadBtn_No.Checked Then
            RadBtn_Yes.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' This and the following pairs react on CheckedChanged rather than Click, so setting Checked
    ''' from code (as RadButtonChecked does) also clears the partner.
    ''' </summary>
    Private Sub Radbtn_FYes_CheckedChanged(sender As Object, e As EventArgs) Handles Radbtn_FYes.CheckedChanged
        If Radbtn_FYes.Checked Then
            Radbtn_FNo.Checked = False
        End If
    End Sub
    Private Sub Radbtn_FNo_CheckedChanged(sender As Object, e As EventArgs) Handles Radbtn_FNo.CheckedChanged
        If Radbtn_FNo.Checked Then
            Radbtn_FYes.Checked = False
        End If
    End Sub
    Private Sub Radbtn_IYes_CheckedChanged(sender As Object, e As EventArgs) Handles RadBtn_IYes.CheckedChanged
        If RadBtn_IYes.Checked Then
            RadBtn_INo.Checked = False
        End If
    End Sub
    Private Sub Radbtn_INo_CheckedChanged(sender As Object, e As EventArgs) Handles RadBtn_INo.CheckedChanged
        If RadBtn_INo.Checked Then
            RadBtn_IYes.Checked = False
        End If
    End Sub
    Private Sub Radbtn_HYes_CheckedChanged(sender As Object, e As EventArgs) Handles RadBtn_HYes.CheckedChanged
        If RadBtn_HYes.Checked Then
            RadBtn_HNo.Checked = False
        End If
    End Sub
    Private Sub Radbtn_HNo_CheckedChanged(sender As Object, e As EventArgs) Handles RadBtn_HNo.CheckedChanged
        If RadBtn_HNo.Checked Then
            RadBtn_HYes.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Integer settings select a button only for the exact values listed; any other value leaves
    ''' both buttons of that pair unchecked. String settings go through Val, so empty or non-numeric
    ''' text counts as 0: SearchText "1" selects Yes, while "abc" selects No.
    ''' </summary>
    Private Sub RadButtonChecked()
        If AppSettings.WindowY = 1 Then
            RadBtn_Yes.Checked = True
        ElseIf AppSettings.WindowY = 0 Then
            RadBtn_No.Checked = True
        End If
        If AppSettings.WindowWidth = 1 Then
            Radbtn_FYes.Checked = True
        ElseIf AppSettings.WindowWidth = 0 Then
            Radbtn_FNo.Checked = True
        End If
        If AppSettings.WindowHeight = 1 Then
            RadBtn_IYes.Checked = True
        ElseIf AppSettings.WindowHeight = 0 Then
            RadBtn_INo.Checked = True
        End If
        ' Three choices: 1 selects Yes, 0 or 2 selects No, and 3 selects HMCA. Save_option writes
        ' back only 0, 1 or 3, so a stored 2 becomes 0 after a save.
        If AppSettings.ScrollOffsetX = 1 Then
            RadBtn_HYes.Checked = True
        ElseIf AppSettings.ScrollOffsetX = 0 Or AppSettings.ScrollOffsetX = 2 Then
            RadBtn_HNo.Checked = True
        ElseIf AppSettings.ScrollOffsetX = 3 Then
            RadBtn_HMCA.Checked = True
        End If
        If Val(AppSettings.SearchText) = 1 Then
            RadBtn_TAITAYes.Checked = True
        Else
            RadBtn_TAITANO.Checked = True
        End If
        If Val(AppSettings.SortColumn) = 1 Then
            RadBtn_StrYes.Checked = True
        Else
            RadBtn_StrNo.Checked = True
        End If
        ' These four settings test against 0 instead of 1, so any nonzero value (for example 2)
        ' selects Yes.
        If Val(AppSettings.GroupColumn) = 0 Then
            RadBtn_FootNo.Checked = True
        Else
            RadBtn_FootYes.Checked = True
        End If
        If Val(AppSettings.StatusText) = 1 Then
            RadBtn_NewConYes.Checked = True
        Else
            RadBtn_NewConNo.Checked = True
        End If
        If Val(AppSettings.ErrorText) = 0 Then
            RadBtn_AddTanNo.Checked = True
        Else
            RadBtn_AddTanYes.Checked = True
        End If
        If Val(AppSettings.RowHeight) = 0 Then
            RadBtn_BackNo.Checked = True
        Else
            RadBtn_BackYes.Checked = True
        End If
        If Val(AppSettings.RowPadding) = 0 Then
            RadBtn_LocNo.Checked = True
        Else
            RadBtn_LocYes.Checked = True
        End If

        ' Enables the browse button early; the block below then decides its final enabled and
        ' visible state.
        If RadBtn_LocYes.Checked Then
            Btn_Select.Enabled = True
        End If
        If RadBtn_HMCA.Checked = True Then
            LinkAdvanceSetting.Visible = True
        Else
            LinkAdvanceSetting.Visible = False
        End If
        ' The machine-name test compares upper-cased strings, so "srv01" matches "SRV01". For
        ' other XBRL types, visibility follows the location option alone.
        If XBRL.Type = XBRL.XBRLType.TEXTFILE Then
            If UCase(XBRL.ServerName) = UCase(Environment.MachineName) Then
                If RadBtn_LocYes.Checked Then
                    Btn_Select.Enabled = True
                    Btn_Select.Show()
                    txt_bac_location.Show()
                Else
                    Btn_Select.Enabled = False
                    Btn_Select.Hide()
                    txt_bac_location.Hide()
                End If
            Else
                Btn_Select.Enabled = False
                Btn_Select.Hide()
                txt_bac_location.Hide()
            End If
        Else

            If RadBtn_LocYes.Checked Then
                Btn_Select.Enabled = True
                Btn_Select.Show()
                txt_bac_location.Show()
            Else
                Btn_Select.Enabled = False
                Btn_Select.Hide()
                txt_bac_location.Hide()
            End If
        End If
        ' Fills the text box even when it is hidden, so Save_option can still read a previous path
        ' from it.
        txt_bac_location.Text = Trim(AppSettings.LastFolderPath)

        ' This mapping is inverted: 0 selects CloseGenYes and 1 selects CloseGenNo. Any other
        ' value leaves both unchecked.
        If AppSettings.PageSize = 0 Then
            RadBtn_CloseGenYes.Checked = True
        ElseIf AppSettings.PageSize = 1 Then
            RadBtn_CloseGenNo.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Every integer local starts at 1, so a pair with neither button checked is saved as 1.
    ''' closeGeneral starts empty and stays empty unless one of its buttons is checked.
    ''' </summary>
    Private Sub Save_option()
        Dim read_Header As Integer = 1
        Dim read_fact As Integer = 1
        Dim read_ixbrl As Integer = 1
        Dim read_hc As Integer = 1
        Dim tondttn As Integer = 1
        Dim [structure] As Integer = 1
        Dim footnote As Integer = 1
        Dim newcontext As Integer = 1
        Dim addtiontag As Integer = 1
        Dim backupoption As Integer = 1
        Dim backuplocation As Integer = 1
        Dim backupdirectory As String = ""
        Dim closeGeneral As String = ""

        If RadBtn_No.Checked = True Then
            read_Header = 0
        ElseIf RadBtn_Yes.Checked = True Then
            read_Header = 1
        End If

        If Radbtn_FNo.Checked = True Then
            read_fact = 0
        ElseIf Radbtn_FYes.Checked = True Then
            read_fact = 1
        End If

        If RadBtn_INo.Checked = True Then
            read_ixbrl = 0
        ElseIf RadBtn_IYes.Checked = True Then
            read_ixbrl = 1
        End If

        If RadBtn_HNo.Checked = True Then
            read_hc = 0
        ElseIf RadBtn_HYes.Checked = True Then
            read_hc = 1
        ElseIf RadBtn_HMCA.Checked = True Then
            read_hc = 3
        End If

        If RadBtn_TAITANO.Checked = True Then
            tondttn = 0
        ElseIf RadBtn_TAITAYes.Checked = True Then
            tondttn = 1
        End If

        If RadBtn_StrNo.Checked = True Then
            [structure] = 0
        ElseIf RadBtn_StrYes.Checked = True Then
            [structure] = 1
        End If

        If RadBtn_FootNo.Checked = True Then
            footnote = 0
        ElseIf RadBtn_FootYes.Checked = True Then
            footnote = 1
        End If
        If RadBtn_NewConNo.Checked = True Then
            newcontext = 0
        ElseIf RadBtn_NewConYes.Checked = True Then
            newcontext = 1
        End If

        If RadBtn_AddTanNo.Checked = True Then
            addtiontag = 0
        ElseIf RadBtn_NewConYes.Checked = True Then
            addtiontag = 1
        End If

        If RadBtn_BackNo.Checked = True Then
            backupoption = 0
        ElseIf RadBtn_BackYes.Checked = True Then
            backupoption = 1
        End If

        If RadBtn_LocNo.Checked = True Then
            backuplocation = 0
        ElseIf RadBtn_LocYes.Checked = True Then
            backuplocation = 1
        End If
        ' Stored as the text "0" or "1", inverted in the same way that RadButtonChecked reads
        ' PageSize.
        If RadBtn_CloseGenYes.Checked = True Then
            closeGeneral = CStr(0)
        ElseIf RadBtn_CloseGenNo.Checked = True Then
            closeGeneral = CStr(1)
        End If
        ' Reads whatever the box holds, even when it is hidden and the location option is No.
        backupdirectory = Trim(txt_bac_location.Text)
        ' Runs before any database work. Choosing Yes with a blank path shows a message and
        ' returns, so nothing is saved and the form stays open.
        If RadBtn_LocYes.Checked = True Then
            If Trim(txt_bac_location.Text) = "" Then
                Dim dialog_yes_no_true As DialogResult
                dialog_yes_no_true = MessageBox.Show("Please specify your back up folder path", "BackUp Folder Path Missing")
                Exit Sub
            End If
        End If
        Try
            Dim RELsql As OleDbCommand = New OleDbCommand
            With RELsql
                ' Builds the whole insert as literal text. Numeric values are placed inline, and
                ' the two text values pass through TextConverter.Normalize inside single quotes.
                ' The column list and the value list must stay in the same order.
                .CommandText = "INSERT INTO XBRLSETTINGS ( [READ_HEADER], [READ_FACTS], [READ_IXBRL], [READ_HC], [READ_TOTLN_DTTN], [READ_STRUCTURE], [READ_TAITA_FOOTNOTES], [READ_NEW_CONTEXT], [READ_ADDITIONAL_TAG], [BACK_OPTION],[BACK_LOCATION_OPTION],[BACK_LOC],[BACKUP_close_general]) VALUES (" & read_Header.ToString() & ", " & read_fact.ToString() & "," & read_ixbrl.ToString() & "," & read_hc.ToString() & "," & tondttn.ToString() & "," & [structure].ToString() & "," & footnote.ToString() & "," & newcontext.ToString() & "," & addtiontag.ToString() & "," & backupoption.ToString() & "," & backuplocation.ToString() & ",'" & TextConverter.Normalize(backupdirectory) & "','" & TextConverter.Normalize(closeGeneral) & "')"
            End With
            RELsql.CommandType = CommandType.Text
            ' The connection is initialised on every save, immediately before the statement is
            ' executed.
            Call Remo.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.sys_config_param, 13)
            ' Success means a return of 1 and an empty LastMessage; anything else shows
            ' LastMessage. Either way, execution continues to update AppSettings and close.
            If Not CBool(Remo.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(RELsql), AppSettings.LastMessage, Nothing) = 1 And StringConverter2.AsString(AppSettings.LastMessage) = "") Then
                Dim dialogmsg As DialogResult
                dialogmsg = MessageBox.Show(AppSettings.LastMessage)
            End If
            ' Copies the saved values into AppSettings, so reopening the form restores them
            ' through RadButtonChecked without reading the table again. Integer settings receive
            ' the integers; string settings receive their text form.
            AppSettings.WindowY = read_Header
            AppSettings.WindowWidth = read_fact
            AppSettings.WindowHeight = read_ixbrl
            AppSettings.ScrollOffsetX = read_hc
            AppSettings.SearchText = CStr(tondttn)
            AppSettings.SortColumn = CStr([structure])
            AppSettings.GroupColumn = footnote.ToString()
            AppSettings.StatusText = newcontext.ToString()
            AppSettings.ErrorText = addtiontag.ToString()
            AppSettings.RowHeight = backupoption
            AppSettings.RowPadding = backuplocation
            AppSettings.LastFolderPath = TextConverter.Normalize(backupdirectory)
            AppSettings.PageSize = CInt(TextConverter.Normalize(closeGeneral))

            ' Reached only if nothing above threw. An exception shows its message and leaves the
            ' form open, so the user can retry.
            Me.Close()
        Catch ex As Exception
            Dim dialog_ex As DialogResult
            dialog_ex = MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        Save_option()
    End Sub

    ''' <summary>
    ''' Disposes the form as it closes, so this instance cannot be shown again and a new one is
    ''' needed for each opening.
    ''' </summary>
    Private Sub Frm_OtherSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)

    End Sub

    ''' <summary>
    ''' The steps run in order: theme, caption, group visibility, value restore, then Encoding-based
    ''' enabling. Groups hidden for the SECURITIES_EXCHANGE_BOARD_OF_INDIA format still receive
    ''' restored values, and those values are saved with the rest.
    ''' </summary>
    Private Sub Frm_OtherSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim Thm As New FormResizer.SetTheem
        Thm.ApplyTheme(Me, FormResizer.ThemeType.WebColor)
        FormCaption1.CaptionLabel.Text = "Frm_OtherSettings"
        If AppSettings.DefaultDateFormat = "SECURITIES_EXCHANGE_BOARD_OF_INDIA" Then
            Label5.Visible = False
            GroupBox5.Visible = False
            Label6.Visible = False
            GroupBox6.Visible = False
            Label9.Visible = False
            GroupBox9.Visible = False
        Else
            Label5.Visible = True
            GroupBox5.Visible = True
            Label6.Visible = True
            GroupBox6.Visible = True
            Label9.Visible = True
            GroupBox9.Visible = True
        End If
        Call RadButtonChecked()
        ' For these two Encoding values, four groups are disabled but stay visible, and GroupBox12
        ' remains visible. For any other value, only GroupBox12 is hidden.
        If AppSettings.Encoding = BalanceSheet_Path Or AppSettings.Encoding = broker_path Then
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            GroupBox5.Enabled = False
            GroupBox9.Enabled = False
        Else
            GroupBox12.Visible = False
        End If

    End Sub


    ''' <summary>
    ''' The text is replaced only when the dialog returns OK. Exceptions are swallowed, which leaves
    ''' the current path unchanged.
    ''' </summary>
    Private Sub Btn_Select_Click(sender As Object, e As EventArgs) Handles Btn_Select.Click
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
                txt_bac_location.Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies the same server-name rule as RadButtonChecked. Only the non-TEXTFILE branch refills
    ''' the box from LastFolderPath, which restores a path that choosing No had cleared.
    ''' </summary>
    Private Sub RadBtn_LocYes_Click(sender As Object, e As EventArgs) Handles RadBtn_LocYes.Click
        If XBRL.Type = XBRL.XBRLType.TEXTFILE Then
            If UCase(XBRL.ServerName) = UCase(Environment.MachineName) Then
                Btn_Select.Enabled = True
                Btn_Select.Show()
                txt_bac_location.Show()
            Else
                Btn_Select.Enabled = False
                Btn_Select.Hide()
                txt_bac_location.Hide()
            End If
        Else
            Btn_Select.Enabled = True
            Btn_Select.Show()
            txt_bac_location.Show()
            txt_bac_location.Text = Trim(AppSettings.LastFolderPath)
        End If
    End Sub

    ''' <summary>
    ''' Clearing the text means a save made with No stores an empty backup path.
    ''' </summary>
    Private Sub RadBtn_LocNo_Click(sender As Object, e As EventArgs) Handles RadBtn_LocNo.Click
        Btn_Select.Enabled = False
        txt_bac_location.Text = ""
        Btn_Select.Hide()
        txt_bac_location.Hide()
    End Sub

    ''' <summary>
    ''' Keeps a single Frm_AdvanceSettings in FormRegistry. A new one is created and shown modally,
    ''' centred on screen, when none exists or the old one was disposed. Otherwise the existing form
    ''' only receives focus.
    ''' </summary>
    Private Sub LinkAdvanceSetting_Click(sender As Object, e As EventArgs) Handles LinkAdvanceSetting.Click
        If FormRegistry.AdvanceSettingsForm Is Nothing Then
            FormRegistry.AdvanceSettingsForm = New Frm_AdvanceSettings
            FormRegistry.AdvanceSettingsForm.StartPosition = FormStartPosition.CenterScreen
            Dim dialog As DialogResult
            dialog = FormRegistry.AdvanceSettingsForm.ShowDialog()
        ElseIf FormRegistry.AdvanceSettingsForm.IsDisposed Then
            FormRegistry.AdvanceSettingsForm = New Frm_AdvanceSettings
            FormRegistry.AdvanceSettingsForm.StartPosition = FormStartPosition.CenterScreen
            Dim dialog As DialogResult
            dialog = FormRegistry.AdvanceSettingsForm.ShowDialog()
        Else
            Dim Validation_Msg As Boolean
            Validation_Msg = FormRegistry.AdvanceSettingsForm.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows the advanced-settings link only while HMCA is checked, the same rule RadButtonChecked
    ''' applies at load.
    ''' </summary>
    Private Sub RadBtn_HMCA_CheckedChanged(sender As Object, e As EventArgs) Handles RadBtn_HMCA.CheckedChanged
        If RadBtn_HMCA.Checked = True Then
            LinkAdvanceSetting.Visible = True
        Else
            LinkAdvanceSetting.Visible = False
        End If

    End Sub
End Class
