Namespace Global.App
    ''' <summary>
    ''' Apply and SetTabStop both set whether the Tab key can move focus onto the control.
    ''' </summary>
    Public NotInheritable Class TabStopSetter
        Public Shared Sub Apply(control, value)
            control.TabStop = value
        End Sub
        Public Shared Sub SetTabStop(control, value)
            control.TabStop = value
        End Sub
    End Class
End Namespace
