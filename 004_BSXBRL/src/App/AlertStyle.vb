Namespace Global.App
    Public NotInheritable Class AlertStyle
        ''' <summary>
        ''' GetColor and Create both return the fixed Color.Red, and Create builds nothing new.
        ''' </summary>
        Public Shared Function GetColor() As Color
            Return Color.Red
        End Function
        Public Shared Function Create() As Color
            Return Color.Red
        End Function
    End Class
End Namespace
