Namespace Global.App
    Public NotInheritable Class SingletonHolder327
        Public Shared Function IsProtected(sheet As Object) As Boolean
            Return sheet.IsProtected
        End Function
    End Class
End Namespace
