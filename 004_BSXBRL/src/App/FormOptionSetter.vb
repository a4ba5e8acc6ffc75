Namespace Global.App
    Public NotInheritable Class FormOptionSetter
        ''' <summary>
        ''' Sets the form's TopMost from value, late-bound at run time.
        ''' </summary>
        Public Shared Sub SetOption(form, value)
            form.TopMost = value
        End Sub
    End Class
End Namespace
