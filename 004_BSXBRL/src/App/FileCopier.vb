Namespace Global.App
    Public NotInheritable Class FileCopier
        ''' <summary>
        ''' CopyFile and Copy do the same thing: both convert their paths with CStr and copy the
        ''' file. With overwrite set to False, the copy throws if the destination already exists.
        ''' </summary>
        Public Shared Sub CopyFile(source As Object, destination As Object, overwrite As Boolean)
            IO.File.Copy(CStr(source), CStr(destination), overwrite)
        End Sub
        Public Shared Sub Copy(source As Object, destination As Object, overwrite As Boolean)
            IO.File.Copy(CStr(source), CStr(destination), overwrite)
        End Sub
    End Class
End Namespace
