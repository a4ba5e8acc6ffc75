Namespace Global.App
    Public NotInheritable Class AlertBeeper
        ''' <summary>
        ''' Run, Beep and ShowAlert each just sound the system beep through Interaction.Beep. None
        ''' of them shows a message.
        ''' </summary>
        Public Shared Sub Run()
            Interaction.Beep()
        End Sub
        Public Shared Sub Beep()
            Interaction.Beep()
        End Sub
        Public Shared Sub ShowAlert()
            Interaction.Beep()
        End Sub
    End Class
End Namespace
