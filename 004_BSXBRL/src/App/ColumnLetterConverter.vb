Namespace Global.App
    Public NotInheritable Class ColumnLetterConverter
        Public Shared Function ToLetter(c) As String
            ' CStr turns a Char into a one-character string.
            Return CStr(c)
        End Function
    End Class
End Namespace
