Namespace Global.App
    Public NotInheritable Class BorderColorProvider
        Public Shared Function GetColor() As Color
            ' Same value as BorderColorFactory.GetColor: SystemColors.ActiveBorder, read on each
            ' call.
            Return SystemColors.ActiveBorder
        End Function
    End Class
End Namespace
