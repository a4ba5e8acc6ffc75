Namespace Global.App
    Public NotInheritable Class DefaultStyle
        Public Shared Function GetColor() As Color
            ' A white background color.
            Return Color.White
        End Function
        Public Shared Function GetFont() As Font
            ' The system default font.
            Return SystemFonts.DefaultFont
        End Function
        Public Shared Function Create() As Color
            ' Same color as GetColor.
            Return Color.White
        End Function
        Public Shared Function GetTrue() As Boolean
            ' Always True.
            Return True
        End Function
    End Class
End Namespace
