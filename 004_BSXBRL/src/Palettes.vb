''' <summary>Named colours the designers use.</summary>
Public NotInheritable Class BluePalette
    Public Shared Function GetColor() As Color
        Return Color.Blue
    End Function
End Class

Public NotInheritable Class BlueMediumPalette
    Public Shared Function GetColor() As Color
        Return Color.MediumBlue
    End Function
End Class

''' <summary>File chores of the spreadsheet form.</summary>
Public NotInheritable Class CF
    ''' <summary>Deletes the file, or the folder with its contents, when it exists.</summary>
    Public Shared Sub DeleteFile(ByVal path As String)
        If IO.File.Exists(path) Then
            IO.File.Delete(path)
        ElseIf IO.Directory.Exists(path) Then
            IO.Directory.Delete(path, True)
        End If
    End Sub
End Class
