''' <summary>Closing a text file read line by line (the same helpers for a reader).</summary>
Partial Public Module AppFolders
    Public Sub CloseFile(ByVal reader As IO.TextReader)
        reader.Close()
    End Sub
End Module

Partial Public Module FormClosing
    Public Sub CloseStreamWriter(ByVal reader As IO.TextReader)
        If reader IsNot Nothing Then reader.Close()
    End Sub
End Module
