Namespace Global.App
    ''' <summary>
    ''' Compares two values as text with Visual Basic's CompareString, which treats Nothing as an
    ''' empty string. With textCompare True, "abc" and "ABC" compare as equal.
    ''' </summary>
    Public NotInheritable Class StringComparer
        Public Shared Function CompareString(left As Object, right As Object, textCompare As Boolean) As Integer
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareString(CStr(left), CStr(right), textCompare)
        End Function
    End Class
End Namespace
