Namespace Global.App
    Public NotInheritable Class ColorPalette
        ''' <summary>
        ''' Highlight, GetColor and GetPrimary all return the system Highlight color.
        ''' </summary>
        Public Shared Function Highlight() As Color
            Return SystemColors.Highlight
        End Function
        Public Shared Function GetColor() As Color
            Return SystemColors.Highlight
        End Function
        ''' <summary>
        ''' GetImage and GetDotIcon each return a new, blank 16 by 16 Bitmap that the caller owns.
        ''' </summary>
        Public Shared Function GetImage() As Image
            Return New Bitmap(16, 16)
        End Function
        Public Shared Function GetPrimary() As Color
            Return SystemColors.Highlight
        End Function
        Public Shared Function GetDotIcon() As Image
            Return New Bitmap(16, 16)
        End Function
        ''' <summary>
        ''' Returns the system Info color, used as the tooltip background.
        ''' </summary>
        Public Shared Function AccessoriesColor() As Color
            Return SystemColors.Info
        End Function
    End Class
End Namespace
