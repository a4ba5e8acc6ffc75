Namespace Global.App
    Public NotInheritable Class FormHider
        ''' <summary>
        ''' Hides the form late-bound; the instance stays alive and can be shown again.
        ''' </summary>
        Public Shared Sub HideForm(form As Object)
            form.Hide()
        End Sub
    End Class
End Namespace
