' The table behind this holder is not part of the source; every lookup returns an empty value.
Namespace Global.App
    Public NotInheritable Class EmptyColorProvider
        Public Shared Function GetColor() As Color
            Return Color.Empty
        End Function
        Public Shared Function GetValue() As Color
            Return Color.Empty
        End Function
    End Class
End Namespace
