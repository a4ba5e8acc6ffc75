Namespace Global.App
    Public NotInheritable Class ControlsAccessor
        Public Shared Function GetControls(control)
            ' Returns the live child collection, so adding or removing through it changes the
            ' control itself.
            Return control.Controls
        End Function
        Public Shared Function GetFormControls(form)
            ' Same as GetControls, applied to a form.
            Return form.Controls
        End Function
    End Class
End Namespace
