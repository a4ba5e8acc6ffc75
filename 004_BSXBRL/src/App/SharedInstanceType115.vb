Namespace Global.App
    Public NotInheritable Class SharedInstanceType115
        Public Shared Function GetRow(position As Object) As Integer
            Return position.Row
        End Function
        Public Shared Function acbt(position As Object) As Integer
            Return position.Row
        End Function
    End Class
End Namespace
