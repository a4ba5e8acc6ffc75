Namespace Global.App
    Public NotInheritable Class SingletonHolder2864
        Public Shared Function GetLocation(control As Object) As Point
            Return control.Location
        End Function
        Public Shared Function aayp(control As Object) As Point
            Return control.Location
        End Function
    End Class
End Namespace
