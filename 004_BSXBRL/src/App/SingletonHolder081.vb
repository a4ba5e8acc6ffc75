Namespace Global.App
    Public NotInheritable Class SingletonHolder081
        Public Shared Function Start(info As ProcessStartInfo) As Process
            Return Process.Start(info)
        End Function
    End Class
End Namespace
