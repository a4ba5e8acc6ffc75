Namespace Global.App
    Public NotInheritable Class WindowStyleSetter
        ''' <summary>
        ''' Only affects a process that is started from this info afterwards.
        ''' </summary>
        Public Shared Sub SetWindowStyle(info As ProcessStartInfo, style As ProcessWindowStyle)
            info.WindowStyle = style
        End Sub
    End Class
End Namespace
