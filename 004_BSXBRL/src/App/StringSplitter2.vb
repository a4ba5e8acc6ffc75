Namespace Global.App
    ''' <summary>
    ''' Split and SplitText both split on any of the separator characters and keep empty entries, so
    ''' "a;;b" split on ";" gives "a", "" and "b".
    ''' </summary>
    Public NotInheritable Class StringSplitter2
        Public Shared Function Split(text As Object, separators As Char()) As String()
            Return CStr(text).Split(separators)
        End Function
        Public Shared Function SplitText(text As Object, separators As Char()) As String()
            Return CStr(text).Split(separators)
        End Function
    End Class
End Namespace
