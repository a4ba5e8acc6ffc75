Namespace Global.App
    Public NotInheritable Class FileDeleter
        ''' <summary>
        ''' Both methods delete the file at the path converted with CStr; File.Delete does not throw
        ''' when the file is missing.
        ''' </summary>
        Public Shared Sub Delete(path)
            IO.File.Delete(CStr(path))
        End Sub
        Public Shared Sub DeleteFile(path)
            IO.File.Delete(CStr(path))
        End Sub
    End Class
End Namespace
