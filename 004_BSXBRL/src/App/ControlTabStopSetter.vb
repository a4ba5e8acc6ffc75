Namespace Global.App
    Public NotInheritable Class ControlTabStopSetter
        ''' <summary>
        ''' Late-bound: the value lands on the control's TabStop, which decides whether Tab key
        ''' navigation stops there.
        ''' </summary>
        Public Shared Sub SetTabStop(control As Object, value As Boolean)
            control.TabStop = value
        End Sub
    End Class
End Namespace
