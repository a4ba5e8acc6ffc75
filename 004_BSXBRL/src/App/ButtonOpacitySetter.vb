Namespace Global.App
    Public NotInheritable Class ButtonOpacitySetter
        ''' <summary>
        ''' Late-bound, so any object with a writable Opacity property works; the member is found at
        ''' run time.
        ''' </summary>
        Public Shared Sub Apply(button, opacity)
            button.Opacity = opacity
        End Sub
    End Class
End Namespace
