' The table behind this holder is not part of the source; every lookup returns an empty value.
Namespace Global.App
    Public NotInheritable Class BlankColorProvider
        Public Shared Function GetValue() As Color
            Return Color.Empty
        End Function
        Public Shared Function GetColor() As Color
            Return Color.Empty
        End Function
        Public Shared Function GetDefault() As Color
            Return Color.Empty
        End Function
        Public Shared Function GetDefaultColor() As Color
            Return Color.Empty
        End Function
    End Class
End Namespace
