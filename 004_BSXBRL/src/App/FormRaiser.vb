Namespace Global.App
    Public NotInheritable Class FormRaiser
        ''' <summary>
        ''' Arrange and BringToFront both raise the form above others late-bound.
        ''' </summary>
        Public Shared Sub Arrange(form As Object)
            form.BringToFront()
        End Sub
        Public Shared Sub BringToFront(form As Object)
            form.BringToFront()
        End Sub
    End Class
End Namespace
