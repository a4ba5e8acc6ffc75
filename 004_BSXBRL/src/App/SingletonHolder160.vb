Namespace Global.App
    Public NotInheritable Class SingletonHolder160
        Public Shared Function ReadValue(cell As Object) As Object
            Return cell.Value
        End Function
    End Class
End Namespace
