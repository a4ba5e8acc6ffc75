Namespace Global.App
    Public NotInheritable Class SingletonHolder415
        Public Shared Function Match(value As Object, pattern As Object) As System.Text.RegularExpressions.Match
            Return System.Text.RegularExpressions.Regex.Match(CStr(value), CStr(pattern))
        End Function
    End Class
End Namespace
