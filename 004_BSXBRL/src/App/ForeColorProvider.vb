Namespace Global.App
    Public NotInheritable Class ForeColorProvider
        ''' <summary>
        ''' All five methods return Color.Black; the other four call GetColor, so changing GetColor
        ''' changes every one of them. GetDefault, GetForeColor, GetValue and Create give exactly
        ''' the same colour.
        ''' </summary>
        Public Shared Function GetColor() As Color
            Return Color.Black
        End Function
        Public Shared Function GetValue() As Color
            Return GetColor()
        End Function
        Public Shared Function GetForeColor() As Color
            Return GetColor()
        End Function
        Public Shared Function GetDefault() As Color
            Return GetColor()
        End Function
        Public Shared Function Create() As Color
            Return GetColor()
        End Function
    End Class
End Namespace
