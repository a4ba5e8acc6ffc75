Namespace Global.App
    Public NotInheritable Class SingletonHolder290
        Public Shared Sub RemoveAt(list As Object, index As Object)
            list.RemoveAt(index)
        End Sub
    End Class
End Namespace
