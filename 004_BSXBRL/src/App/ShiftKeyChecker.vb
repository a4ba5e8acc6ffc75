Namespace Global.App
    ''' <summary>
    ''' IsShiftPressed and IsShiftKey are identical: both read the late-bound Shift flag of the
    ''' given event arguments.
    ''' </summary>
    Public NotInheritable Class ShiftKeyChecker
        Public Shared Function IsShiftPressed(e As Object) As Boolean
            Return e.Shift
        End Function
        Public Shared Function IsShiftKey(e As Object) As Boolean
            Return e.Shift
        End Function
    End Class
End Namespace
