Namespace Global.App
    Public NotInheritable Class SharedInstance38
        Public Shared Function IsEmpty(position As Object) As Boolean
            Return position.IsEmpty
        End Function
    End Class
End Namespace
