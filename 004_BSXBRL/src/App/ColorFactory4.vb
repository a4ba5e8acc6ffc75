Namespace Global.App
    Public NotInheritable Class ColorFactory4
        Public Shared Function FromRgb(red, green, blue) As Integer
            ' RGB packs red into the low byte, e.g. (255,0,0) gives 255 and (0,0,255) gives
            ' 16711680; MakeColor is identical.
            Return RGB(CInt(red), CInt(green), CInt(blue))
        End Function
        Public Shared Function MakeColor(red, green, blue) As Integer
            Return RGB(CInt(red), CInt(green), CInt(blue))
        End Function
    End Class
End Namespace
