Namespace Global.App
    Public NotInheritable Class SingletonHolder0924
        Public Shared Function GetAddress(cell As Object) As String
            Return cell.Address
        End Function
    End Class
End Namespace
