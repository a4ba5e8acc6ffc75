Namespace Global.App
    Public NotInheritable Class SingletonHolder271
        Public Shared Function OpenText(path As Object) As IO.StreamReader
            Return IO.File.OpenText(CStr(path))
        End Function
        Public Shared Function OpenReader(path As Object) As IO.StreamReader
            Return IO.File.OpenText(CStr(path))
        End Function
    End Class
End Namespace
