' The table behind Decrypt (the plain text of the coded names the callers pass) is not part of the source.
' Decrypt and EnCrypt hand back the empty value.
Module mdl_crypt
    Public Function Decrypt(ByVal value As String) As String
        Return ""
    End Function
    Public Function EnCrypt(ByVal value As String) As String
        Return ""
    End Function
End Module
