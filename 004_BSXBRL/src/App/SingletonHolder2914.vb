Namespace Global.App
    Public NotInheritable Class SingletonHolder2914
        Public Shared Function Create() As Timer
            Return New Timer()
        End Function
    End Class
End Namespace
