Namespace Global.App
    Public NotInheritable Class SingletonHolder3242
        Public Shared Function GetNow() As Date
            Return DateTime.Now
        End Function
    End Class
End Namespace
