Namespace Global.App
    Public NotInheritable Class SingletonHolder039
        Public Shared Function ToGraphicsColor(color As Color) As Object
            Return SingletonHolder037.ToSolidColor(color)
        End Function
        Public Shared Function ToStyleColor(color As Color) As Object
            Return SingletonHolder037.ToSolidColor(color)
        End Function
        Public Shared Function ToSolidColor(color As Color) As Object
            Return SingletonHolder037.ToSolidColor(color)
        End Function
    End Class
End Namespace
