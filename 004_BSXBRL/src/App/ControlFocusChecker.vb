Namespace Global.App
    Public NotInheritable Class ControlFocusChecker
        Public Shared Function HasFocus(control) As Boolean
            ' Focused is True only while this control itself holds input focus, not while a child
            ' holds it. IsFocused and IsActive read the same property.
            Return control.Focused
        End Function
        ''' <summary>
        ''' Reads Visible, not focus.
        ''' </summary>
        Public Shared Function IsVisible(control) As Boolean
            Return control.Visible
        End Function
        Public Shared Function IsFocused(control) As Boolean
            Return control.Focused
        End Function
        Public Shared Function IsActive(control) As Boolean
            Return control.Focused
        End Function
    End Class
End Namespace
