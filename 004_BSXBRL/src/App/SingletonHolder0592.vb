Namespace Global.App
    Public NotInheritable Class SingletonHolder0592
        Public Shared Function ToDate(value As Object) As Date
            Return CDate(value)
        End Function
    End Class
End Namespace
