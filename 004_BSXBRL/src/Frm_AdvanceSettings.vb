' Lets the user pick Yes or No for four display options and saves the choices to the
' AdvanceSettings table. When the form loads, it checks the radio buttons that match the codes
' held in AppSettings. Each Yes/No pair is kept exclusive by its CheckedChanged handlers. Save
' turns the checked buttons into codes and runs one UPDATE through _remoteServer. Only if that
' succeeds does it copy the codes back into AppSettings and dispose the form.
Imports FormResizer
Imports App

Public Class Frm_AdvanceSettings
    Dim _Option As Integer = &H61A80

    Public Sub sendoption(ByVal ot As Integer)
        _Option = ot
    End Sub

    ''' <summary>
    ''' Each handler pair clears the opposite button when its own button becomes checked. Clearing
    ''' it fires the other handler, which does nothing because that button is now unchecked.
    ''' </summary>
    Private Sub RadBtn_Alb_Yes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadBtn_Alb_Yes.CheckedChanged
        If RadBtn_Alb_Yes.Checked = True Then
            RadBtn_Alb_No.Checked = False
        End If
    End Sub

    Private Sub RadBtn_Alb_No_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadBtn_Alb_No.CheckedChanged
        If RadBtn_Alb_No.Checked = True Then
            RadBtn_Alb_Yes.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Also wired to RadBtn_Space_Yes.CheckedChanged, yet it reads and clears only the Pl pair.
    ''' </summary>
    Private Sub RadBtn_Pl_Yes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadBtn_Pl_Yes.CheckedChanged, RadBtn_Space_Yes.CheckedChanged
        If RadBtn_Pl_Yes.Checked = True Then
            RadBtn_Pl_No.Checked = False
        End If
    End Sub

    Private Sub RadBtn_Pl_No_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadBtn_Pl_No.CheckedChanged, RadBtn_Space_No.CheckedChanged
        If RadBtn_Pl_No.Checked = True Then
            RadBtn_Pl_Yes.Checked = False
        End If
    End Sub


    ''' <summary>
    ''' The saved codes are matched. Any other stored value leaves the designer default, No, checked
    ''' for that option.
    ''' </summary>
    Private Sub loaddef()
        If AppSettings.PageNumber = 2 Then
            RadBtn_Alb_Yes.Checked = True
        ElseIf AppSettings.PageNumber = 3 Then
            RadBtn_Alb_No.Checked = True
        End If
        If AppSettings.TotalPages = 1 Then
            RadBtn_Pl_Yes.Checked = True
        ElseIf AppSettings.TotalPages = 0 Then
            RadBtn_Pl_No.Checked = True
        End If
        If AppSettings.CopyCount = 1 Then
            RadBtn_Bold_Yes.Checked = True
        ElseIf AppSettings.CopyCount = 0 Then
            RadBtn_Bold_No.Checked = True
        End If
        If AppSettings.SelectedIndex = 3 Then
            RadBtn_Space_Yes.Checked = True
        ElseIf AppSettings.SelectedIndex = 4 Then
            RadBtn_Space_No.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Created with the form and reused by every save attempt.
    ''' </summary>
    Dim _remoteServer As New RemoteClass.RemoteServer

    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Call SaveSettings()
    End Sub


    Private Sub SaveSettings()
        ' Start values equal the No codes, so a pair with neither button checked is saved as No:
        ' p=3, q=2, r=0, s=4.
        Dim p As Integer = 3
        Dim q As Integer = 2
        Dim r As Integer = 0
        Dim s As Integer = 4
        If RadBtn_Alb_No.Checked = True Then
            p = 3
        ElseIf RadBtn_Alb_Yes.Checked = True Then
            p = 2
        End If
        If RadBtn_Pl_No.Checked = True Then
            q = 2
        ElseIf RadBtn_Pl_Yes.Checked = True Then
            q = 1
        End If
        If RadBtn_Bold_No.Checked = True Then
            r = 0
        ElseIf RadBtn_Bold_Yes.Checked = True Then
            r = 1
        End If
        If RadBtn_Space_No.Checked = True Then
            s = 4
        ElseIf RadBtn_Space_Yes.Checked = True Then
            s = 3
        End If

        Try
            Dim Cmd As New OleDbCommand
            With Cmd
                ' For example, Alb Yes, Pl No, Bold Yes and Space unset give "UPDATE
                ' AdvanceSettings SET AllBorder=2,PageLayout=2,HeaderBold=1,NoSpace=4". With no
                ' WHERE clause every row is updated, so the single-row success check below holds
                ' only when the table has exactly one row.
                .CommandText = "UPDATE AdvanceSettings SET AllBorder=" & p & ",PageLayout=" & q & ",HeaderBold=" & r & ",NoSpace=" & s
            End With
            Cmd.CommandType = CommandType.Text
            ' The connection is set up on every save, right before the command runs.
            _remoteServer.InitialiseConn(AppSettings.Connection, FilterBuilder.BuildFilter(AppSettings.ConnectionString, AppSettings.SourcePath), AppPaths2.Decrypt(), 0)
            ' The message shows unless exactly one row was affected and ConnectionStatus is empty.
            ' In that case the form stays open and AppSettings keeps its old values.
            If Not CBool(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, Cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = 1 And CStr(AppSettings.ConnectionStatus) = "") Then
                Dim remoteSync As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                Exit Sub
            End If
            ' Reached only if the update succeeded. On an exception the form stays open
            ' and AppSettings keeps its old values.
            AppSettings.PageNumber = p
            ' These are the fields loaddef reads the next time the form loads.
            AppSettings.TotalPages = q
            AppSettings.CopyCount = r
            AppSettings.SelectedIndex = s
            ' Closes the form only after a successful save. The message paths above leave it open
            ' so the user can retry.
            Me.Dispose()
        Catch ex As Exception
            ' Covers failures in setting up the connection, in running the command and in the
            ' result check. It shows the full exception text.
            Dim rslt As DialogResult = MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Dispose()
    End Sub

    Private Sub Frm_AdvanceSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The theme is applied before loaddef sets the radio buttons.
        Dim FormThemeB As New SetTheem
        FormThemeB.ApplyTheme(Me, ThemeType.Default)
        FormCaption1.CaptionLabel.Text = PlainXBRL
        Call loaddef()
    End Sub

    Private Sub Frm_AdvanceSettings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the form by its frame disposes it, the same as the Close button.
        Me.Dispose(True)
    End Sub

    Private Sub RadBtn_Bold_Yes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadBtn_Bold_Yes.CheckedChanged
        If RadBtn_Bold_Yes.Checked = True Then
            RadBtn_Bold_No.Checked = False
        End If
    End Sub

    Private Sub RadBtn_Bold_No_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadBtn_Bold_No.CheckedChanged
        If RadBtn_Bold_No.Checked = True Then
            RadBtn_Bold_Yes.Checked = False
        End If
    End Sub
End Class
