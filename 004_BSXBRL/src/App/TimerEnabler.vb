Namespace Global.App
    Public NotInheritable Class TimerEnabler
        ''' <summary>
        ''' Setting Enabled to True starts the timer and False stops it, and SetState below is
        ''' identical.
        ''' </summary>
        Public Shared Sub SetEnabled(timer As Object, enabled As Boolean)
            timer.Enabled = enabled
        End Sub
        Public Shared Sub SetState(timer As Object, enabled As Boolean)
            timer.Enabled = enabled
        End Sub
    End Class
End Namespace
