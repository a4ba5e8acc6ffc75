Namespace Global.App
    Public NotInheritable Class ControlOptionSetter
        ''' <summary>
        ''' Writes Enabled, the same property that ControlEnabler sets.
        ''' </summary>
        Public Shared Sub SetOption(control, value)
            control.Enabled = value
        End Sub
    End Class
End Namespace
