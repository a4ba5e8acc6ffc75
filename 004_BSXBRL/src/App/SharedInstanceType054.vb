Namespace Global.App
    Public NotInheritable Class SharedInstanceType054
        Public Shared Function GetColor(font As Object) As Object
            Return font.Color
        End Function
    End Class
End Namespace
