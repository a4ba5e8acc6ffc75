Namespace Global.App
    Public NotInheritable Class FormVisibleChecker
        ''' <summary>
        ''' Gives the same result as FormShownChecker.IsVisible, but with the parameter typed As
        ''' Object.
        ''' </summary>
        Public Shared Function IsVisible(form As Object) As Boolean
            Return form.Visible
        End Function
    End Class
End Namespace
