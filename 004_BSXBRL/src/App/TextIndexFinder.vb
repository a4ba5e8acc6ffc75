Namespace Global.App
    Public NotInheritable Class TextIndexFinder
        ''' <summary>
        ''' The index is zero-based and -1 when absent; "abc" searched for "c" gives 2.
        ''' </summary>
        Public Shared Function FindIndex(text As Object, part As Object) As Integer
            Return CStr(text).IndexOf(CStr(part))
        End Function
    End Class
End Namespace
