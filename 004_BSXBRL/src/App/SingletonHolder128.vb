Namespace Global.App
    Public NotInheritable Class SingletonHolder128
        Public Shared Function GetStyle(cell As Object) As Object
            Return cell.Style
        End Function
    End Class
End Namespace
