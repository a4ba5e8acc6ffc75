Namespace Global.App
    ''' <summary>
    ''' ToGraphicsColor, ToStyleColor and ToSolidColor are interchangeable. Each passes the same
    ''' Color to GridSolidColorMaker.ToSolidColor and returns that result unchanged as Object.
    ''' </summary>
    Public NotInheritable Class SolidColorConverter
        Public Shared Function ToGraphicsColor(color As Color) As Object
            Return GridSolidColorMaker.ToSolidColor(color)
        End Function
        Public Shared Function ToStyleColor(color As Color) As Object
            Return GridSolidColorMaker.ToSolidColor(color)
        End Function
        Public Shared Function ToSolidColor(color As Color) As Object
            Return GridSolidColorMaker.ToSolidColor(color)
        End Function
    End Class
End Namespace
