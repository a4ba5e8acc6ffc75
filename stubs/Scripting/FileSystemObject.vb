' Stand-in for the Windows Script Runtime COM library (scrrun.dll, ProgId "Scripting.FileSystemObject"):
' only the members the suite calls, doing the file work through System.IO.
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject
    Friend Shared Function Local(ByVal path As String) As String
        If System.IO.Path.DirectorySeparatorChar = "/"c Then Return path.Replace("\"c, "/"c)
        Return path
    End Function

    Public Function FileExists(ByVal FileSpec As String) As Boolean
        Return System.IO.File.Exists(Local(FileSpec))
    End Function

    Public Sub CopyFile(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
        Dim target As String = Local(Destination)
        If target.EndsWith(System.IO.Path.DirectorySeparatorChar) Then target &= System.IO.Path.GetFileName(Local(Source))
        ' Wildcards in Source are not expanded in this stub, unlike the Script Runtime's CopyFile,
        ' which copies every matching file.
        System.IO.File.Copy(Local(Source), target, OverWriteFiles)
    End Sub

    Public Sub DeleteFile(ByVal FileSpec As String, Optional ByVal Force As Boolean = False)
        Dim p As String = Local(FileSpec)
        If Not System.IO.File.Exists(p) Then Throw New FileNotFoundException("File not found", FileSpec)
        If Force Then System.IO.File.SetAttributes(p, FileAttributes.Normal)
        ' A wildcard in FileSpec is not expanded here, unlike the Script Runtime's DeleteFile,
        ' which deletes every matching file.
        System.IO.File.Delete(p)
    End Sub

    Public Function GetFile(ByVal FilePath As String) As File
        If Not System.IO.File.Exists(Local(FilePath)) Then Throw New FileNotFoundException("File not found", FilePath)
        Return New File(System.IO.Path.GetFullPath(Local(FilePath)))
    End Function

    Public Function GetFolder(ByVal FolderPath As String) As Folder
        If Not Directory.Exists(Local(FolderPath)) Then Throw New DirectoryNotFoundException(FolderPath)
        Return New Folder(System.IO.Path.GetFullPath(Local(FolderPath)))
    End Function

    Public Function CreateTextFile(ByVal FileName As String, Optional ByVal Overwrite As Boolean = True, Optional ByVal Unicode As Boolean = False) As TextStream
        Dim p As String = Local(FileName)
        If Not Overwrite AndAlso System.IO.File.Exists(p) Then Throw New IOException("File already exists: " & FileName)
        Return New TextStream(New StreamWriter(p, False, If(Unicode, System.Text.Encoding.Unicode, System.Text.Encoding.Default)))
    End Function

    Public ReadOnly Property Drives As List(Of Drive)
        Get
            Dim all As New List(Of Drive)
            For Each d As DriveInfo In DriveInfo.GetDrives()
                all.Add(New Drive(d.Name))
            Next
            Return all
        End Get
    End Property
End Class

''' <summary>The interop library's creatable class name for FileSystemObject.</summary>
Public Class FileSystemObjectClass
    Inherits FileSystemObject
End Class

Public Class File
    Private ReadOnly _path As String
    Friend Sub New(ByVal fullPath As String)
        _path = fullPath
    End Sub
    Public ReadOnly Property Path As String
        Get
            Return _path
        End Get
    End Property
    ''' <summary>There are no 8.3 names here; the full path is the short path.</summary>
    Public ReadOnly Property ShortPath As String
        Get
            Return _path
        End Get
    End Property
    Public Sub Copy(ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
        Call New FileSystemObject().CopyFile(_path, Destination, OverWriteFiles)
    End Sub
    Public Sub Delete(Optional ByVal Force As Boolean = False)
        Call New FileSystemObject().DeleteFile(_path, Force)
    End Sub
End Class

Public Class Folder
    Private ReadOnly _path As String
    Friend Sub New(ByVal fullPath As String)
        _path = fullPath
    End Sub
    Public ReadOnly Property Path As String
        Get
            Return _path
        End Get
    End Property
    ''' <summary>
    ''' This gives the full path, unlike the Script Runtime, whose ShortPath gives the 8.3 short
    ''' form.
    ''' </summary>
    Public ReadOnly Property ShortPath As String
        Get
            Return _path
        End Get
    End Property
End Class

Public Class Drive
    Private ReadOnly _root As String
    Friend Sub New(ByVal root As String)
        _root = root
    End Sub
    ''' <summary>The letter of a "X:\" root; roots without a letter give "".</summary>
    Public ReadOnly Property DriveLetter As String
        Get
            If _root.Length >= 2 AndAlso _root(1) = ":"c Then Return _root.Substring(0, 1)
            Return ""
        End Get
    End Property
End Class

Public Class TextStream
    Private ReadOnly _writer As StreamWriter
    Friend Sub New(ByVal writer As StreamWriter)
        _writer = writer
    End Sub
    Public Sub WriteLine(Optional ByVal Text As String = "")
        _writer.Write(Text & vbCrLf)
    End Sub
    Public Sub Close()
        _writer.Close()
    End Sub
End Class
