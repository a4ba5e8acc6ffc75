Namespace Global.App
    Public NotInheritable Class SingletonHolder052
        Public Shared Function ToShort(value As Object) As Short
            Return CShort(value)
        End Function
    End Class
End Namespace
