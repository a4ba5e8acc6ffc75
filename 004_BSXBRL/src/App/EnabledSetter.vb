Namespace Global.App
    Public NotInheritable Class EnabledSetter
        ''' <summary>
        ''' Apply and SetFlag both set Enabled late-bound, converting value at run time.
        ''' </summary>
        Public Shared Sub Apply(control, value)
            control.Enabled = value
        End Sub
        Public Shared Sub SetFlag(control, value)
            control.Enabled = value
        End Sub
    End Class
End Namespace
