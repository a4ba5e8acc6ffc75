''' <summary>
''' Popup form that closes on its close button or Escape, and opens a web page in the default
''' handler when its picture is clicked; every close path passes through FormClosing, which clears
''' the shared refresh flag.
''' </summary>
Public Class frm_PopNewCI
    Sub New()

        InitializeComponent()

    End Sub


    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_close.Click
        Close()
    End Sub

    Private Sub frm_PopNewCI_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub

    Private Sub frm_PopNewCI_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Reset here rather than in each close handler, so IsRefreshing is cleared however the
        ' popup is dismissed.
        App.AppSettings.IsRefreshing = False
    End Sub

    Private Sub btn_keyfeatures_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_keyfeatures.Click
    End Sub
    Private Sub Picture_Link_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Picture_Link.Click
        Try
            Dim webAddress As String = "http://www.xbrl-vendor.example/index.php/xbrl-iam"
            Dim proc As Diagnostics.Process = Diagnostics.Process.Start(webAddress)
        Catch expMsg As Exception
            ' A failed launch is reported as a warning titled with the form's caption instead of
            ' propagating.
            MessageBox.Show("Unable to open the web link." & Environment.NewLine & expMsg.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
