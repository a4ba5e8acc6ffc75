Namespace Global.App
    Public NotInheritable Class DefaultTextColorProvider
        Public Shared Function GetColor() As Color
            ' Follows the user's Windows theme rather than a fixed color.
            Return SystemColors.ControlText
        End Function
        Public Shared Function GetValue() As Color
            ' Same as GetColor.
            Return SystemColors.ControlText
        End Function
    End Class
End Namespace
