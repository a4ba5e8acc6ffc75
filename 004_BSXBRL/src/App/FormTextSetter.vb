Namespace Global.App
    Public NotInheritable Class FormTextSetter
        ''' <summary>
        ''' Both methods assign Text late-bound, and the value is converted to the property's type
        ''' at run time.
        ''' </summary>
        Public Shared Sub SetText(form, text)
            form.Text = text
        End Sub
        Public Shared Sub Apply(form, text)
            form.Text = text
        End Sub
    End Class
End Namespace
