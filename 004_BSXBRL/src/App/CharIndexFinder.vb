Namespace Global.App
    Public NotInheritable Class CharIndexFinder
        ''' <summary>
        ''' InStr is 1-based and returns 0 when part is absent, e.g. IndexOf("abc", "c") is 3; Find
        ''' is the same call.
        ''' </summary>
        Public Shared Function IndexOf(text, part) As Integer
            Return InStr(CStr(text), CStr(part))
        End Function
        Public Shared Function Find(text, part) As Integer
            Return InStr(CStr(text), CStr(part))
        End Function
        ''' <summary>
        ''' InStrRev searches from the end but still reports a 1-based position, e.g. "abcb" with
        ''' "b" gives 4.
        ''' </summary>
        Public Shared Function LastIndexOf(text, part) As Integer
            Return InStrRev(CStr(text), CStr(part))
        End Function
    End Class
End Namespace
