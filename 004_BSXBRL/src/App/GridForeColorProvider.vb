' The table behind this holder is not part of the source; every lookup returns an empty value.
Namespace Global.App
    Public NotInheritable Class GridForeColorProvider
        Public Shared Function GetValue() As Color
            Return Color.Empty
        End Function
    End Class
End Namespace
