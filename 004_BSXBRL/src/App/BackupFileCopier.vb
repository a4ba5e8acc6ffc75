Namespace Global.App
    Public NotInheritable Class BackupFileCopier
        Public Shared Sub CopyFile(source As Object, destination As Object)
            ' File.Copy without the overwrite flag throws IOException when the destination already
            ' exists.
            IO.File.Copy(CStr(source), CStr(destination))
        End Sub
    End Class
End Namespace
