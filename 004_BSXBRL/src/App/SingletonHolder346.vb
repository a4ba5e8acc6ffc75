Namespace Global.App
    Public NotInheritable Class SingletonHolder346
        Public Shared Sub SetFlag(listView As Object, value As Boolean)
            listView.UseCompatibleStateImageBehavior = value
        End Sub
    End Class
End Namespace
