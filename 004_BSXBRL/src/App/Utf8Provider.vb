Namespace Global.App
    Public NotInheritable Class Utf8Provider
        Public Shared Function GetEncoding() As System.Text.Encoding
            ' Returns the shared UTF8 encoding, whose preamble writes a byte-order mark.
            Return System.Text.Encoding.UTF8
        End Function
    End Class
End Namespace
