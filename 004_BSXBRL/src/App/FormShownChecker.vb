Namespace Global.App
    ''' <summary>
    ''' All five functions read Visible through late binding and return the same result. A form that
    ''' was shown and then hidden reports False, just like one never shown.
    ''' </summary>
    Public NotInheritable Class FormShownChecker
        Public Shared Function IsShown(form) As Boolean
            Return form.Visible
        End Function
        Public Shared Function IsOpen(form) As Boolean
            Return form.Visible
        End Function
        Public Shared Function IsLoaded(form) As Boolean
            Return form.Visible
        End Function
        Public Shared Function IsAvailable(form) As Boolean
            Return form.Visible
        End Function
        Public Shared Function IsVisible(form) As Boolean
            Return form.Visible
        End Function
    End Class
End Namespace
