''' <summary>frm_auditor.vb: text helpers for the auditor licence search.</summary>
Public NotInheritable Class ClassFormCalculation
    Public Shared Function errString(ByVal ex As Exception) As String
        Return ex.Message
    End Function
    ''' <summary>A field's text, trimmed; empty for Nothing.</summary>
    Public Shared Function getData(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Return text.Trim()
    End Function
    ''' <summary>Page text with every line break as a single LF.</summary>
    Public Shared Function htmlString(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Return text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
    End Function
    ''' <summary>1 when the licence number is all digits, else 0.</summary>
    Public Shared Function check_string_membno(ByVal membNo As String) As Integer
        If membNo <> "" AndAlso membNo.All(AddressOf Char.IsDigit) Then Return 1
        Return 0
    End Function
End Class
