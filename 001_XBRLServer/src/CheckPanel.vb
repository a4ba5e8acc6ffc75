''' <summary>
''' Wraps a check box in a panel that fills the control, keeping a Boolean copy of its checked
''' state. Focus entering the control or the panel is passed on to the check box. Key downs on the
''' control or the check box are re-raised as KeyDownFound with the original sender.
''' </summary>
Public Class CheckPanel

    Public Event KeyDownFound(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Event CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Private glb_value_bool As Boolean = False

    Public Property Value() As Boolean
        Get
            Return glb_value_bool
        End Get
        Set(ByVal value As Boolean)
            glb_value_bool = value
            ' Assigning Checked runs CheckBox_CheckStateChanged below when the state actually
            ' changes, so setting Value also raises CheckStateChanged.
            CheckBox.Checked = value
        End Set
    End Property

    Private Sub CheckPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Panel.Top = 0
        Panel.Left = 0
        Panel.Width = Me.Width
        Panel.Height = Me.Height

    End Sub

    Private Sub CheckPanel_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged

    End Sub

    Private Sub CheckPanel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        RaiseEvent KeyDownFound(sender, e)

    End Sub

    Private Sub CheckBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckBox.KeyDown

        RaiseEvent KeyDownFound(sender, e)

    End Sub

    Private Sub CheckPanel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter

        CheckBox.Focus()

    End Sub

    Private Sub Panel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel.Enter

        CheckBox.Focus()

    End Sub

    Private Sub CheckBox_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox.CheckStateChanged

        ' Re-syncs the field so a click on the check box, not only the Value setter, shows up in
        ' Value.
        glb_value_bool = CheckBox.Checked
        RaiseEvent CheckStateChanged(sender, e)

    End Sub

    Private Sub CheckBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox.Enter

    End Sub

End Class
