Namespace Global.App
    Public NotInheritable Class DatePickerEnabler
        Public Shared Sub Apply(control As Object, enabled As Boolean)
            ' Late-bound Enabled assignment on the picker.
            control.Enabled = enabled
        End Sub
    End Class
End Namespace
