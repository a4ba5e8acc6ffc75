Namespace Global.App
    Public NotInheritable Class SingletonHolder361
        Public Shared Sub AddItem(list As Object, item As Object)
            list.Add(item)
        End Sub
    End Class
End Namespace
