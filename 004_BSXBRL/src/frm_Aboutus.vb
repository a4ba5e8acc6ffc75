''' <summary>
''' About dialog whose load handler fills one label with the live update version and build, and
''' another with the software file path, each part prefixed by a string resource. Pressing Escape or
''' clicking PictureBox2 closes it through Utility.FormClose. Clicking PictureBox3 opens a web
''' address with Process.Start.
''' </summary>
Public Class frm_Aboutus
    Private Sub frm_Aboutus_KeyPress(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Utility.FormClose(Me)
        End If
    End Sub

    Private Sub PictureBox2_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox2.Click
        Utility.FormClose(Me)
    End Sub

    Private Sub frm_Aboutus_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lbl_ver.Text = StringManager.GetString(263045) + App.AppSettings.LiveUpdateVersion.ToString() + StringManager.GetString(263050) + App.AppSettings.LiveUpdateBuild.ToString()
        Lbl_SoftwarePath.Text = StringManager.GetString(263047) + EnviromentSetting.FilePath
    End Sub

    Private Sub PictureBox3_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox3.Click
        Dim openFolder As Process = Process.Start("https://project.example/")
    End Sub

End Class
