Namespace Global.App
    Public NotInheritable Class FormPositioner
        ''' <summary>
        ''' Sets StartPosition late-bound; it takes effect only when the form is next shown.
        ''' </summary>
        Public Shared Sub SetStartPosition(form, position)
            form.StartPosition = position
        End Sub
    End Class
End Namespace
