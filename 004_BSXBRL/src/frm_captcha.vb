' Displays a caller-supplied captcha image and saves the non-empty typed answer into
' AppSettings.BorderStyle before closing.
Imports App

Public Class frm_captcha
    Dim captchaImage As Image
    Public Sub New(ByRef img As Image)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        captchaImage = img
    End Sub
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Cleared first so any blank submission leaves no earlier answer behind.
        AppSettings.BorderStyle = ""
        If TextBox1.Text <> "" Then
            AppSettings.BorderStyle = TextBox1.Text
            Me.Close()
            Return
        End If
        ' Reached only with an empty box; the form stays open for retry.
        Dim result = MsgBox("Wrong code", MsgBoxStyle.OkOnly + MsgBoxStyle.SystemModal, "Captcha")
        Dim focused = TextBox1.Focus()
    End Sub

    Private Sub frm_captcha_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        PictureBox1.Image = captchaImage
        System.GC.Collect()
    End Sub
End Class
