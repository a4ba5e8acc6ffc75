Public Class frm_wait

    Private Sub frm_wait_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub frm_wait_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim FR As New FormResizer.SetTheem
        FR.ApplyTheme(Me, App.AppSettings.ActiveTheme)

        Dim mypath As New System.Drawing.Drawing2D.GraphicsPath
        RoundedRectangle(mypath, 1, 1, Me.Width, Me.Height)
        ' The outline is cut from the size at load time, so a later resize keeps the old shape.
        Me.Region = New Region(mypath)

    End Sub
End Class
