Namespace Global.App
    Public NotInheritable Class InstanceHolder179
        Public Shared Function GetColor() As Color
            Return Color.Black
        End Function
    End Class
End Namespace
