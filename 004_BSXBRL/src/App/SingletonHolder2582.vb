Namespace Global.App
    Public NotInheritable Class SingletonHolder2582
        Public Shared Function IsCollapsed(splitContainer As Object) As Boolean
            Return splitContainer.Panel1Collapsed
        End Function
    End Class
End Namespace
