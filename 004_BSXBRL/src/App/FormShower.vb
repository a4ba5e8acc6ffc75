Namespace Global.App
    ''' <summary>
    ''' Each method calls Show through late binding, so any object with a parameterless Show method
    ''' works.
    ''' </summary>
    Public NotInheritable Class FormShower
        Public Shared Sub Show(form)
            form.Show()
        End Sub
        Public Shared Sub ShowForm(form)
            form.Show()
        End Sub
        Public Shared Sub Invoke(form)
            form.Show()
        End Sub
    End Class
End Namespace
