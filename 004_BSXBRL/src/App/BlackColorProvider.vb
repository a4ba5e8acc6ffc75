Namespace Global.App
    Public NotInheritable Class BlackColorProvider
        ''' <summary>
        ''' Returns the named constant Color.Black on each call; nothing is cached.
        ''' </summary>
        Public Shared Function GetColor() As Color
            Return Color.Black
        End Function
    End Class
End Namespace
