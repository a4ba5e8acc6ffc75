Namespace Global.App
    Public NotInheritable Class TextClearer
        Public Shared Sub Clear(control)
            ' Calls Clear late-bound; on a text box this empties its text.
            control.Clear()
        End Sub
    End Class
End Namespace
