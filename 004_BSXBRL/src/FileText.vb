Imports System.IO

Module FileText
    Public Function readLineFromFile(ByVal reader As StreamReader) As String
        Return reader.ReadLine()
    End Function

    ''' <summary>
    ''' Moves the file to its new name; with overwrite an existing file of that name is replaced.
    ''' </summary>
    Public Sub RenameFile(ByVal source As String, ByVal target As String, Optional ByVal overwrite As Boolean = False)
        If overwrite AndAlso File.Exists(target) Then File.Delete(target)
        File.Move(source, target)
    End Sub
End Module
