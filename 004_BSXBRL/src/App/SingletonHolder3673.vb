Namespace Global.App
    Public NotInheritable Class SingletonHolder3673
        Public Shared Function GetColumn(columns As Object, name As Object) As Object
            Return columns(name)
        End Function
    End Class
End Namespace
