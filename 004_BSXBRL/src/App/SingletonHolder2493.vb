Namespace Global.App
    Public NotInheritable Class SingletonHolder2493
        Public Shared Function GetRange(document As Object) As Object
            Return document.Selection
        End Function
    End Class
End Namespace
