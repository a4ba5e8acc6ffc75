Namespace Global.App
    Public NotInheritable Class CharTrimmer
        Public Shared Function TrimChars(text As Object, chars As Char()) As String
            ' Removes any of the given chars from both ends only; inner occurrences stay.
            Return CStr(text).Trim(chars)
        End Function
    End Class
End Namespace
