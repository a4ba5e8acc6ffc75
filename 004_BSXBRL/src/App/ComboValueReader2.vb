Namespace Global.App
    Public NotInheritable Class ComboValueReader2
        Public Shared Function Focus(control) As Boolean
            Return control.Focus()
        End Function
        Public Shared Function Read(control) As Boolean
            Return control.Focus()
        End Function
        Public Shared Function Activate(control) As Boolean
            Return control.Focus()
        End Function
        Public Shared Function FocusControl(control) As Boolean
            Return control.Focus()
        End Function
        Public Shared Function ReadValue(control) As Boolean
            Return control.Focus()
        End Function
        Public Shared Function isValid(control) As Boolean
            Return control.Focus()
        End Function
        Public Shared Function FocusForm(control) As Boolean
            Return control.Focus()
        End Function
        Public Shared Function GetFocused(control) As Boolean
            Return control.Focus()
        End Function
        Public Shared Function SelectCombo(control) As Boolean
            Return control.Focus()
        End Function
        Public Shared Function Refresh(control) As Boolean
            Return control.Focus()
        End Function
        Public Shared Function IsVisible(control) As Boolean
            Return control.Visible
        End Function
        Public Shared Function IsCellSelected(control) As Boolean
            Return control.Focus()
        End Function
    End Class
End Namespace
