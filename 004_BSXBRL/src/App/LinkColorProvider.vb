Namespace Global.App
    Public NotInheritable Class LinkColorProvider
        ''' <summary>
        ''' Returns the fixed color used for links.
        ''' </summary>
        Public Shared Function GetColor() As Color
            Return Color.Blue
        End Function
    End Class
End Namespace
