Namespace Global.App
    Public NotInheritable Class ColorFactory
        Public Shared Function FromRgb(red, green, blue) As Color
            ' Builds an opaque color; each part must be 0 to 255 after CInt or FromArgb throws.
            ' CreateColor delegates here.
            Return Color.FromArgb(CInt(red), CInt(green), CInt(blue))
        End Function
        Public Shared Function CreateColor(red, green, blue) As Color
            Return FromRgb(red, green, blue)
        End Function
    End Class
End Namespace
