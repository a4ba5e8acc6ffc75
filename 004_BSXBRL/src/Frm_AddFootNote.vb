''' <summary>
''' Dialog that collects footnote text and hands it to the tag notes form through that form's
''' footnte field. On load it clears footnte, applies the XPBlue theme and sets the caption from a
''' string resource. Save copies TextBox1's text into footnte, while Close sets it to an empty
''' string, so the tag notes form gets empty text unless Save was used. Each button closes the
''' dialog only when the registry holds a tag notes form. Closing the form disposes it.
''' </summary>
Public Class frm_AddFootNote

    Private Sub btn_Save_Click(sender As System.Object, e As System.EventArgs) Handles btn_Save.Click
        If Not IsNothing(App.FormRegistry.TagNotesForm) Then
            App.FormRegistry.TagNotesForm.footnte = TextBox1.Text
            Utility.FormClose(Me)
        End If
    End Sub

    Private Sub frm_AddFootNote_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(False)
    End Sub

    Private Sub frm_AddFootNote_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If Not IsNothing(App.FormRegistry.TagNotesForm) Then
            App.FormRegistry.TagNotesForm.footnte = ""
        End If
        Dim resize As New FormResizer.SetTheem()
        resize.ApplyTheme(Me, FormResizer.ThemeType.XPBlue)
        FormCaption1.CaptionLabel.Text = StringManager.GetString(131184)

    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        If Not IsNothing(App.FormRegistry.TagNotesForm) Then
            App.FormRegistry.TagNotesForm.footnte = ""
            Utility.FormClose(Me)
        End If
    End Sub
End Class
