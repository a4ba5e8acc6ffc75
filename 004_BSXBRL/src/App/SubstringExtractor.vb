Namespace Global.App
    ''' <summary>
    ''' Slice, Extract, Cut, Substring, Mid and Apply are identical: each returns length characters
    ''' of text from a zero-based start. This Mid therefore differs from Visual Basic's one-based
    ''' Mid function. Remove and RemoveRange delete count characters from start and return what is
    ''' left. For "Liabilities" with start 0 and length 3, Substring gives "Lia" and Remove gives
    ''' "bilities". A range past the end throws ArgumentOutOfRangeException.
    ''' </summary>
    Public NotInheritable Class SubstringExtractor
        Public Shared Function Slice(text As Object, start As Object, length As Object) As String
            Return CStr(text).Substring(start, length)
        End Function
        Public Shared Function Extract(text As Object, start As Object, length As Object) As String
            Return CStr(text).Substring(start, length)
        End Function
        Public Shared Function Cut(text As Object, start As Object, length As Object) As String
            Return CStr(text).Substring(start, length)
        End Function
        Public Shared Function Substring(text As Object, start As Object, length As Object) As String
            Return CStr(text).Substring(start, length)
        End Function
        Public Shared Function Mid(text As Object, start As Object, length As Object) As String
            Return CStr(text).Substring(start, length)
        End Function
        Public Shared Function Apply(text As Object, start As Object, length As Object) As String
            Return CStr(text).Substring(start, length)
        End Function
        Public Shared Function Remove(text As Object, start As Object, count As Object) As String
            Return CStr(text).Remove(start, count)
        End Function
        Public Shared Function RemoveRange(text As Object, start As Object, count As Object) As String
            Return CStr(text).Remove(start, count)
        End Function
    End Class
End Namespace
