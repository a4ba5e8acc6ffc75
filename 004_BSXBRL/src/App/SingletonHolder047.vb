Namespace Global.App
    Public NotInheritable Class SingletonHolder047
        Public Shared Function wir(items As Object, index As Object) As Object
            Return items(index)
        End Function
        Public Shared Function GetItem(items As Object, index As Object) As Object
            Return items(index)
        End Function
    End Class
End Namespace
