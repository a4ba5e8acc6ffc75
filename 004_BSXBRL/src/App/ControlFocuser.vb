Namespace Global.App
    Public NotInheritable Class ControlFocuser
        Public Shared Function Focus(control) As Boolean
            ' Focus() returns True only if the control actually got focus, and returns False while
            ' it is hidden or disabled.
            Return control.Focus()
        End Function
        ''' <summary>
        ''' Activate, FocusControl, FocusForm and SelectCombo all call Focus() the same way; none of
        ''' them activates a form or selects text in a combo.
        ''' </summary>
        Public Shared Function Activate(control) As Boolean
            Return control.Focus()
        End Function
        Public Shared Function FocusControl(control) As Boolean
            Return control.Focus()
        End Function
        Public Shared Function FocusForm(control) As Boolean
            Return control.Focus()
        End Function
        Public Shared Function SelectCombo(control) As Boolean
            Return control.Focus()
        End Function
        ''' <summary>
        ''' Reads Visible and sets nothing.
        ''' </summary>
        Public Shared Function IsVisible(control) As Boolean
            Return control.Visible
        End Function
    End Class
End Namespace
