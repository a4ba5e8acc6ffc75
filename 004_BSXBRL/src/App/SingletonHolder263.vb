Namespace Global.App
    Public NotInheritable Class SingletonHolder263
        Public Shared Function GetSelection(view As Object) As Object
            Return view.Selection
        End Function
    End Class
End Namespace
