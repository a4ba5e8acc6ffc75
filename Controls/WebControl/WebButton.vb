' Provides a button that can paint its own gradient face and uses the arrow keys and Backspace to
' move focus. Painting falls back to the standard button look until cuteColor1 is set. The
' gradient properties are read on each paint. Focus moves by sending Tab or Shift+Tab keystrokes
' to the active window.
Namespace WebControl
Public Class WebButton
    Inherits System.Windows.Forms.Button

    ''' <summary>Where cuteColor1 is set the button paints itself as a vertical gradient from cuteColor1
    ''' (alpha cuteTransParent1) to cuteColor2 (alpha cuteTransParent2), its text in cuteFont.</summary>
    Public Property cuteColor1 As Color = Color.Empty
    Public Property cuteColor2 As Color = Color.Empty
    Public Property cuteTransParent1 As Integer = 255
    Public Property cuteTransParent2 As Integer = 255
    Public Property cuteFont As Font

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If cuteColor1.IsEmpty OrElse Me.Width <= 0 OrElse Me.Height <= 0 Then
            MyBase.OnPaint(e)
            Return
        End If
        ' An empty cuteColor2 gives a solid fill of cuteColor1.
        Dim c2 As Color = If(cuteColor2.IsEmpty, cuteColor1, cuteColor2)
        ' The alpha values go to Color.FromArgb, which throws for values outside 0 to 255.
        Using br As New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Color.FromArgb(cuteTransParent1, cuteColor1),
                                                      Color.FromArgb(cuteTransParent2, c2), Drawing2D.LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        End Using
        TextRenderer.DrawText(e.Graphics, Me.Text, If(cuteFont, Me.Font), Me.ClientRectangle, Me.ForeColor,
                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

    Private Sub WebButton_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles Me.KeyPress
        ' Backspace arrives as KeyChar 8, the same as Keys.Back, and is turned into Shift+Tab to
        ' move focus to the previous control.
        If (Asc(e.KeyChar) = Keys.Back) Then
            e.Handled = True
            SendKeys.Send("+{TAB}")
        End If
    End Sub

    Private Sub WebButton_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyValue = Keys.Right Or e.KeyValue = Keys.Down) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        ElseIf (e.KeyValue = Keys.Left Or e.KeyValue = Keys.Up) Then
            e.Handled = True
            SendKeys.Send("+{TAB}")
        End If
    End Sub
End Class
End Namespace
