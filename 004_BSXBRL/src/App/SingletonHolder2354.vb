Namespace Global.App
    Public NotInheritable Class SingletonHolder2354
        Public Shared Function ToAddress(range As Object) As String
            Return range.ToAddress()
        End Function
    End Class
End Namespace
