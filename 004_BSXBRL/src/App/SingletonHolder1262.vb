Namespace Global.App
    Public NotInheritable Class SingletonHolder1262
        Public Shared Function ReadLines(path As Object) As String()
            Return IO.File.ReadAllLines(CStr(path))
        End Function
    End Class
End Namespace
