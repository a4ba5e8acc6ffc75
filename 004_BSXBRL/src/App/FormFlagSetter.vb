Namespace Global.App
    Public NotInheritable Class FormFlagSetter
        ''' <summary>
        ''' Sets the form's TopMost late-bound, so True keeps it above other windows.
        ''' </summary>
        Public Shared Sub SetFlag(form, value)
            form.TopMost = value
        End Sub
    End Class
End Namespace
