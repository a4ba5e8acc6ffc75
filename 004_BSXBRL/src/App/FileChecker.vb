Namespace Global.App
    Public NotInheritable Class FileChecker
        ''' <summary>
        ''' Returns False, without throwing, for a missing file or an empty path.
        ''' </summary>
        Public Shared Function Exists(path) As Boolean
            Return IO.File.Exists(CStr(path))
        End Function
    End Class
End Namespace
