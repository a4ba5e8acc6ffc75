Namespace Global.App
    Public NotInheritable Class DirectoryLocator
        Public Shared Function Create(path) As IO.DirectoryInfo
            ' Creates any missing folders along the path and returns a DirectoryInfo. A folder
            ' that already exists is returned without error.
            Return IO.Directory.CreateDirectory(CStr(path))
        End Function
        Public Shared Function CreateDirectory(path) As IO.DirectoryInfo
            ' Same as Create.
            Return IO.Directory.CreateDirectory(CStr(path))
        End Function
        Public Shared Function GetDirectory(path) As IO.DirectoryInfo
            ' Only wraps the path and creates nothing, so the folder may not exist.
            Return New IO.DirectoryInfo(CStr(path))
        End Function
    End Class
End Namespace
