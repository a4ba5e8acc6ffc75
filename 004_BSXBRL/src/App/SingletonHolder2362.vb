Namespace Global.App
    Public NotInheritable Class SingletonHolder2362
        Public Shared Function ElementAt(items As Object, index As Object) As Object
            Return items(index)
        End Function
    End Class
End Namespace
