Namespace Global.App
    Public NotInheritable Class FormDisplayer
        ''' <summary>
        ''' Shows the form without blocking, calling its Show method late-bound.
        ''' </summary>
        Public Shared Sub Apply(form As Object)
            form.Show()
        End Sub
    End Class
End Namespace
