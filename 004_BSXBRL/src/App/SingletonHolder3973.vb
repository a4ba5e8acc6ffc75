Namespace Global.App
    Public NotInheritable Class SingletonHolder3973
        Public Shared Function GetStyle(range As Object) As Object
            Return range.Style
        End Function
    End Class
End Namespace
