Namespace Global.App
    Public NotInheritable Class ColorFactory2
        Public Shared Function GetColor() As Color
            ' Returns the system Control color, which follows the Windows theme.
            Return SystemColors.Control
        End Function
    End Class
End Namespace
