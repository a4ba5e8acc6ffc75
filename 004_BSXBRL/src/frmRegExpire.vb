''' <summary>
''' Form whose close button terminates the whole application at once.
''' </summary>
Public Class frmRegExpire
    ''' <summary>
    ''' End stops the process immediately, skipping normal form-closing events.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        End
    End Sub
End Class
