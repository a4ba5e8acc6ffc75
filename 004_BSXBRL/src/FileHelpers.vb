''' <summary>Small file helpers the forms call by bare name or through fs, FileUtility, FileDat, EnviromentSetting.</summary>
Public Module FileHelpers
    Public Sub DeleteFile(ByVal path As String)
        ' File.Exists returns False for a missing file, a folder, or a null or malformed path, so
        ' those cases pass silently; only Delete itself can throw, for example on a locked or
        ' read-only file.
        If IO.File.Exists(path) Then IO.File.Delete(path)
    End Sub

    Public Sub DeleteFiles(ByVal path As String)
        ' Takes one path, not a pattern, and removes just that file through DeleteFile.
        DeleteFile(path)
    End Sub

    Public Function File_to_Binary(ByVal path As String) As Byte()
        Return IO.File.ReadAllBytes(path)
    End Function
End Module

Public NotInheritable Class fs
    Public Shared Function Exists(ByVal path As String) As Boolean
        Return IO.File.Exists(path)
    End Function

    Public Shared Function ReadAllText(ByVal path As String) As String
        Return IO.File.ReadAllText(path)
    End Function

    Public Shared Function Combine(ByVal folder As String, ByVal name As String) As String
        Return IO.Path.Combine(folder, name)
    End Function
End Class

Public NotInheritable Class FileUtility
    ''' <summary>Appends a dated line to Log.txt in the program folder.</summary>
    Public Shared Sub Log(ByVal message As String)
        Try
            ' Each call opens, appends to and closes the file. Any failure, such as no write
            ' access to the program folder, drops the message and returns normally.
            IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "Log.txt"), Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & Environment.NewLine)
        Catch ex As Exception
        End Try
    End Sub
End Class

Public NotInheritable Class FileDat
    Public Shared Function IsFileExcel(ByVal spreadsheet As Object, ByVal path As String) As Boolean
        ' Only the extension decides, without regard to case: Book.XLSX gives .xlsx and True,
        ' while a path with no extension gives an empty string and False. The file is never
        ' opened.
        Select Case LCase(IO.Path.GetExtension(path))
            Case ".xls", ".xlsx", ".xlsm", ".xlsb"
                Return True
        End Select
        Return False
    End Function
End Class

Public NotInheritable Class EnviromentSetting
    Public Shared ReadOnly Property FilePath As String
        Get
            Return Application.StartupPath
        End Get
    End Property
End Class
