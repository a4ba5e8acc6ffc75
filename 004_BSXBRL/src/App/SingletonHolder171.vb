Namespace Global.App
    Public NotInheritable Class SingletonHolder171
        Public Shared Sub SetItem(list As Object, index As Object, value As Object)
            list(index) = value
        End Sub
        Public Shared Sub wvk(list As Object, index As Object, value As Object)
            list(index) = value
        End Sub
    End Class
End Namespace
