Namespace Global.App
    Public NotInheritable Class SingletonHolder3552
        Public Shared Sub RemoveAt(items As Object, index As Object)
            items.RemoveAt(index)
        End Sub
    End Class
End Namespace
