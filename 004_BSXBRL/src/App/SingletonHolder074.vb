Namespace Global.App
    Public NotInheritable Class SingletonHolder074
        Public Shared Function GetHeight(control As Object) As Integer
            Return control.Height
        End Function
    End Class
End Namespace
