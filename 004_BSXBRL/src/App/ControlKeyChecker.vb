Namespace Global.App
    Public NotInheritable Class ControlKeyChecker
        Public Shared Function IsControlPressed(e As Object) As Boolean
            ' Reads the event args' Control flag, which is True while Ctrl is held, as for Ctrl+C;
            ' e must have a Control member, as KeyEventArgs does.
            Return e.Control
        End Function
        ''' <summary>
        ''' Each of the other methods here returns this same flag, and none of them checks Alt,
        ''' Shift or which key was pressed.
        ''' </summary>
        Public Shared Function IsControlKey(e As Object) As Boolean
            Return e.Control
        End Function
        Public Shared Function IsModifierDown(e As Object) As Boolean
            Return e.Control
        End Function
        Public Shared Function HasControl(e As Object) As Boolean
            Return e.Control
        End Function
        Public Shared Function IsModifierPressed(e As Object) As Boolean
            Return e.Control
        End Function
        Public Shared Function IsControlDown(e As Object) As Boolean
            Return e.Control
        End Function
        Public Shared Function IsControl(e As Object) As Boolean
            Return e.Control
        End Function
    End Class
End Namespace
