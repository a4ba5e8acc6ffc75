' A caller loads HTML with gettxt, the user edits it, and Save captures the HTML and plain text
' before closing so the caller can read them through TxtBlockSaved, htmltext and plntext.
Imports Microsoft.ConsultingServices.HtmlEditor
Public Class Frm_txtblock
    Dim htmlstring As String = ""
    Dim plntxt As String = ""
    Dim saved As Boolean = False

    Sub New()
        InitializeComponent()
    End Sub

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        ' Stays False if the form is closed without Save, letting callers tell a cancel from an
        ' edit; the captured strings then remain empty.
        saved = True
        htmlstring = HtmlEditorControl1.GetHtml
        plntxt = HtmlEditorControl1.GetPlainText
        Dim htmltxt As String = htmltext() ' retrieve html value
        Dim ptxt As String = plntext() ' retrieve plain text
        Close()
    End Sub

    Function TxtBlockSaved() As Boolean
        Return saved
    End Function
    Function htmltext() As String
        Return htmlstring
    End Function
    Function plntext() As String
        Return plntxt
    End Function
    Sub gettxt(ByVal str As String)
        HtmlEditorControl1.SetHtml(str)
    End Sub

    Private Sub Btn_Close_Click_1(sender As Object, e As EventArgs) Handles btn_Close.Click
        Close()
    End Sub
End Class
