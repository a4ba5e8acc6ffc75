''' <summary>
''' The program's folders and the small file helpers the start-up code calls without a qualifier.
''' </summary>
Public Module AppFolders

    ''' <summary>The program folder, without a closing backslash.</summary>
    Public ReadOnly Property RootPath As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    ''' <summary>The program folder, with a closing backslash.</summary>
    Public ReadOnly Property AppPath As String
        Get
            Return Application.StartupPath & "\"
        End Get
    End Property

    ''' <summary>The user's application-data folder of this program.</summary>
    Public ReadOnly Property gUserAppDataPath As String
        Get
            Return Application.UserAppDataPath
        End Get
    End Property

    Public Function File_Exists(ByVal path As String) As Boolean
        Return IO.File.Exists(path)
    End Function

    Public Function Directory_Exists(ByVal path As String) As Boolean
        Return IO.Directory.Exists(path)
    End Function

    Public Sub AppendToFile(ByVal writer As IO.StreamWriter, ByVal text As String)
        writer.Write(text)
    End Sub

    Public Sub CloseFile(ByVal writer As IO.StreamWriter)
        writer.Close()
    End Sub
End Module
