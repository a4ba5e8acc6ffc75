Namespace Global.App
    Public NotInheritable Class AutoScaleModeSetter
        Public Shared Sub Apply(form, mode)
            ' Both methods set the form's AutoScaleMode, which decides whether scaling follows the
            ' font, the DPI or nothing.
            form.AutoScaleMode = mode
        End Sub
        Public Shared Sub SetAutoScaleMode(form, mode)
            form.AutoScaleMode = mode
        End Sub
    End Class
End Namespace
