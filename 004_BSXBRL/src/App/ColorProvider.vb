Namespace Global.App
    Public NotInheritable Class ColorProvider
        Public Shared Function GetColor() As Color
            ' GetColor returns White; GetValue and GetEnabledColor delegate to it.
            Return Color.White
        End Function
        Public Shared Function GetValue() As Color
            Return GetColor()
        End Function
        ''' <summary>
        ''' Normal and DisabledColor both return the system Control color.
        ''' </summary>
        Public Shared Function Normal() As Color
            Return SystemColors.Control
        End Function
        ''' <summary>
        ''' GetImage and GetBlankIcon create a new blank 16 by 16 Bitmap on every call, owned by the
        ''' caller.
        ''' </summary>
        Public Shared Function GetImage() As Image
            Return New Bitmap(16, 16)
        End Function
        Public Shared Function GetBlankIcon() As Image
            Return New Bitmap(16, 16)
        End Function
        Public Shared Function DisabledColor() As Color
            Return SystemColors.Control
        End Function
        Public Shared Function GetEnabledColor() As Color
            Return GetColor()
        End Function
    End Class
End Namespace
