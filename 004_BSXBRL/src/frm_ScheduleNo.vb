''' <summary>
''' Dialog that takes a schedule number, prefilled through Sendoption, and hands it to one of two
''' forms chosen by AppSettings.DefaultDateFormat. When that setting is "True", Save stores the text
''' in FormRegistry.TagNotesForm.SchNo; otherwise Save passes it to
''' FormRegistry.TagTrialForm.LinkSchedule. Both Save paths first count rows whose Acc_code equals
''' the text and stop with a warning when more than 200 match.
''' </summary>
Public Class frm_ScheduleNo

    Sub Sendoption(ByVal SchNo As String)
        txt_Schedule.Text = SchNo
    End Sub

    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        If AppSettings.DefaultDateFormat = "True" Then
            ' Single quotes are doubled so the text stays one literal in the Select filter, e.g.
            ' ab'c becomes 'ab''c'.
            If FormRegistry.TagNotesForm.ds.Tables(0).Select("Acc_code='" & CStr(txt_Schedule.Text).Replace("'", "''") & "'").Length > 200 Then
                Dim dtResult As DialogResult = MessageBox.Show("The lenght of account code should be not greater than 200 characters.", "information", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' Save sets ChkFlag True and btn_Close sets it False, so the flag records which button
            ' ended the dialog.
            FormRegistry.TagNotesForm.ChkFlag = True
            FormRegistry.TagNotesForm.SchNo = txt_Schedule.Text
            Me.Close()
        Else
            If FormRegistry.TagTrialForm.mdl_ds.Tables("LinkAccount").Select("Acc_code = '" & txt_Schedule.Text.ToString().Replace("'", "''") & "'").Length > 200 Then
                Dim dtResult As DialogResult = MessageBox.Show("The lenght of account code should be not greater than 200 characters.", "information", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            FormRegistry.TagTrialForm.LinkSchedule(txt_Schedule.Text)
            Me.Close()
        End If
    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        If AppSettings.DefaultDateFormat = "True" Then
            Try
                ' Any error from touching TagNotesForm is swallowed so the dialog still closes.
                FormRegistry.TagNotesForm.ChkFlag = False
            Catch ex As Exception
            End Try
        End If
        Me.Close()
    End Sub

    Private Sub frm_ScheduleNo_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose(False)
    End Sub
End Class
