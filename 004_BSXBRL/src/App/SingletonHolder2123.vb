Namespace Global.App
    Public NotInheritable Class SingletonHolder2123
        Public Shared Function Count(items As Object) As Integer
            Return items.Count
        End Function
        Public Shared Function uwg(items As Object) As Integer
            Return items.Count
        End Function
        Public Shared Function GetCount(items As Object) As Integer
            Return items.Count
        End Function
    End Class
End Namespace
