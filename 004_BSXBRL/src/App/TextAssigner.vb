Namespace Global.App
    Public NotInheritable Class TextAssigner
        ''' <summary>
        ''' The parameters are untyped, so any object with a settable Text property works.
        ''' </summary>
        Public Shared Sub Apply(control, text)
            control.Text = text
        End Sub
    End Class
End Namespace
