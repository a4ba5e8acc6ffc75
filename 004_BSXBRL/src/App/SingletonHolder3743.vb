Namespace Global.App
    Public NotInheritable Class SingletonHolder3743
        Public Shared Function GetColumnIndex(e As Object) As Integer
            Return e.ColumnIndex
        End Function
    End Class
End Namespace
