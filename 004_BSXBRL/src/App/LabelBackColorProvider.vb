' The table behind this holder is not part of the source; every lookup returns an empty value.
Namespace Global.App
    Public NotInheritable Class LabelBackColorProvider
        Public Shared Function GetColor() As Color
            Return Color.Empty
        End Function
    End Class
End Namespace
