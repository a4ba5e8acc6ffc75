Namespace Global.App
    Public NotInheritable Class BorderLabelHelper
        Public Shared Function GetColor() As Color
            ' GetColor and GetValue both return SystemColors.ActiveBorder, the same value as
            ' BorderColorProvider.GetColor.
            Return SystemColors.ActiveBorder
        End Function
        Public Shared Function GetValue() As Color
            Return SystemColors.ActiveBorder
        End Function
    End Class
End Namespace
