Namespace Global.App
    Public NotInheritable Class ButtonEnabledSetter
        Public Shared Sub Apply(button, value)
            ' False greys the button out and stops it from receiving clicks.
            button.Enabled = value
        End Sub
    End Class
End Namespace
