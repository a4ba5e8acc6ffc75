Namespace Global.App
    Public NotInheritable Class FocusColorProvider
        ''' <summary>
        ''' Both methods give LightYellow; GetValue calls GetColor, so changing GetColor changes
        ''' both.
        ''' </summary>
        Public Shared Function GetColor() As Color
            Return Color.LightYellow
        End Function
        Public Shared Function GetValue() As Color
            Return GetColor()
        End Function
    End Class
End Namespace
