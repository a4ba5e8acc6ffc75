Namespace Global.App
    Public NotInheritable Class SharedInstanceType069
        Public Shared Function GetCurrent(enumerator As Object) As Object
            Return enumerator.Current
        End Function
    End Class
End Namespace
