Namespace Global.App
    Public NotInheritable Class ImageTransparentColorProvider
        Public Shared Function GetColor() As Color
            ' Returns the fixed colour Magenta, unlike the nearby providers that return an empty
            ' colour.
            Return Color.Magenta
        End Function
    End Class
End Namespace
