Namespace Global.App
    Public NotInheritable Class Base64Encoder
        Public Shared Function Encode(text) As String
            ' The text becomes UTF-8 bytes and then Base64; for example, "ab" gives "YWI=".
            ' Nothing becomes an empty string.
            Return System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(CStr(text)))
        End Function
        Public Shared Function EncodeText(text) As String
            ' Gives the same result as Encode.
            Return Encode(text)
        End Function
    End Class
End Namespace
