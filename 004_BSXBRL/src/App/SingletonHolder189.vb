Namespace Global.App
    Public NotInheritable Class SingletonHolder189
        Public Shared Function ToDouble(value As Object) As Double
            Return CDbl(value)
        End Function
    End Class
End Namespace
