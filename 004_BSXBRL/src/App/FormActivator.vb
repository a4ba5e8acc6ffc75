Namespace Global.App
    Public NotInheritable Class FormActivator
        ''' <summary>
        ''' Activates the form late-bound, bringing it to the front with focus.
        ''' </summary>
        Public Shared Sub Apply(form As Object)
            form.Activate()
        End Sub
    End Class
End Namespace
