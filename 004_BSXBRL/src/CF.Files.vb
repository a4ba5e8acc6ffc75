''' <summary>Frm_Excel.2.vb: the file checks of its document load.</summary>
Partial Public NotInheritable Class CF
    ''' <summary>The file's details, or Nothing when there is no such file.</summary>
    Public Shared Function GetFileInfo(ByVal path As String) As IO.FileInfo
        If Not IO.File.Exists(path) Then Return Nothing
        Return New IO.FileInfo(path)
    End Function

    ''' <summary>The path as a full path with the system's separators.</summary>
    Public Shared Function FilePathCheckingNormal(ByVal path As String) As String
        Return IO.Path.GetFullPath(path.Replace("/"c, IO.Path.DirectorySeparatorChar).Replace("\"c, IO.Path.DirectorySeparatorChar))
    End Function
End Class
