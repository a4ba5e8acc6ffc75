Public Class frm_wait
    ''' <summary>The theme the form takes. It stood as the client's AppSettings.ActiveTheme, which this library can't reach.</summary>
    Public Shared ActiveTheme As FormResizer.ThemeType

    Private Sub frm_wait_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub frm_wait_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim FR As New FormResizer.SetTheem
        FR.ApplyTheme(Me, ActiveTheme)

        Dim mypath As New System.Drawing.Drawing2D.GraphicsPath
        RoundedRectangle(mypath, 1, 1, Me.Width, Me.Height)
        ' The outline is cut from the size at load time, so a later resize keeps the old shape.
        Me.Region = New Region(mypath)
        mypath.Dispose()

    End Sub

    ''' <summary>Shows the given wait form and brings it in front of the other windows.</summary>
    Public Shared Sub BringToForeground(ByVal frm As frm_wait)
        frm.Show()
        frm.BringToFront()
        frm.Refresh()
    End Sub

    ''' <summary>Closes the given wait form, if there is one.</summary>
    Public Shared Sub Close_FrmWait(ByVal frm As frm_wait)
        If frm IsNot Nothing Then frm.Close()
    End Sub

    ''' <summary>Adds to the path a rectangle with rounded corners, the outline the form is cut to.</summary>
    Private Sub RoundedRectangle(ByVal path As System.Drawing.Drawing2D.GraphicsPath, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        Dim d As Integer = 20
        path.AddArc(x, y, d, d, 180, 90)
        path.AddArc(x + width - d - 1, y, d, d, 270, 90)
        path.AddArc(x + width - d - 1, y + height - d - 1, d, d, 0, 90)
        path.AddArc(x, y + height - d - 1, d, d, 90, 90)
        path.CloseFigure()
    End Sub
End Class
