Namespace Global.App
    Public NotInheritable Class ControlBoxSetter
        Public Shared Sub Apply(form, value)
            ' Sets ControlBox on a form, where False hides the title bar's system menu and
            ' buttons. SetFlag is identical.
            form.ControlBox = value
        End Sub
        Public Shared Sub SetFlag(form, value)
            form.ControlBox = value
        End Sub
    End Class
End Namespace
