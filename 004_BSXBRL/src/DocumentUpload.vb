''' <summary>
''' Names Frm_worddoc calls bare when it stores an uploaded document: FileToStr hands the path on
''' as text and GetFile reads the file at that path into the bytes the INSERT stores.
''' </summary>
Public Module DocumentUpload
    Public Function FileToStr(ByVal path As Object) As String
        Return CStr(path)
    End Function

    Public Function GetFile(ByVal path As String) As Byte()
        Return IO.File.ReadAllBytes(path)
    End Function
End Module
