Namespace Global.App
    Public NotInheritable Class SelectionSetter
        ''' <summary>
        ''' Sets the Checked state of the button or other checkable control that is passed.
        ''' </summary>
        Public Shared Sub SetChecked(button As Object, value As Boolean)
            button.Checked = value
        End Sub
    End Class
End Namespace
