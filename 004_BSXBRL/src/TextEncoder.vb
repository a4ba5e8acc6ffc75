''' <summary>Text to bytes in a given encoding.</summary>
Public NotInheritable Class TextEncoder
    Public Shared Function GetBytes(ByVal encoding As System.Text.Encoding, ByVal text As String) As Byte()
        Return encoding.GetBytes(text)
    End Function
End Class
