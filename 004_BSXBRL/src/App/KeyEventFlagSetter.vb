Namespace Global.App
    Public NotInheritable Class KeyEventFlagSetter
        ''' <summary>
        ''' SetSuppress and SetSuppressKeyPress are identical. Setting SuppressKeyPress to True also
        ''' sets Handled and stops the KeyPress event.
        ''' </summary>
        Public Shared Sub SetSuppress(e, value)
            e.SuppressKeyPress = value
        End Sub
        Public Shared Sub SetHandled(e, value)
            ' On KeyPress, Handled = True keeps the character out of the control.
            e.Handled = value
        End Sub
        Public Shared Sub SetSuppressKeyPress(e, value)
            e.SuppressKeyPress = value
        End Sub
    End Class
End Namespace
