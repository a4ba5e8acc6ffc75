Public Class WebButton
    Inherits System.Windows.Forms.Button

    Private Sub WebButton_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles Me.KeyPress
        ' Backspace is char 8, the same as Keys.Back. Shift+Tab moves focus back.
        If (Asc(e.KeyChar) = Keys.Back) Then
            e.Handled = True
            SendKeys.Send("+{TAB}")
        End If
    End Sub

    Private Sub WebButton_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Right and Down move to the next control; Left and Up move back.
        If (e.KeyValue = Keys.Right Or e.KeyValue = Keys.Down) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        ElseIf (e.KeyValue = Keys.Left Or e.KeyValue = Keys.Up) Then
            e.Handled = True
            SendKeys.Send("+{TAB}")
        End If
    End Sub
End Class
