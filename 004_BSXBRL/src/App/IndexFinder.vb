Namespace Global.App
    Public NotInheritable Class IndexFinder
        Public Shared Function IndexOf(text, part) As Integer
            ' InStr is one-based and returns 0 when the part is not found; for example, "abc" and
            ' "c" give 3.
            Return InStr(CStr(text), CStr(part))
        End Function
    End Class
End Namespace
