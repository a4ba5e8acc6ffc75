Namespace Global.App
    Public NotInheritable Class SingletonHolder228
        Public Shared Function GetMessage(ex As Exception) As String
            Return ex.Message
        End Function
    End Class
End Namespace
