Namespace Global.App
    Public NotInheritable Class ColorFactory3
        ''' <summary>
        ''' GetColor, CreateDefault and Create all return White.
        ''' </summary>
        Public Shared Function GetColor() As Color
            Return Color.White
        End Function
        Public Shared Function CreateDefault() As Color
            Return Color.White
        End Function
        Public Shared Function Create() As Color
            Return Color.White
        End Function
        ''' <summary>
        ''' Color.Empty is not White: IsEmpty is true and it carries no name.
        ''' </summary>
        Public Shared Function GetEmptyColor() As Color
            Return Color.Empty
        End Function
    End Class
End Namespace
