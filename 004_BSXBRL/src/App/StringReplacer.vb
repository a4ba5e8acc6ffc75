Namespace Global.App
    ''' <summary>
    ''' Replaces every occurrence of find, matching case, so "a-b-c" with "-" replaced by "_" gives
    ''' "a_b_c".
    ''' </summary>
    Public NotInheritable Class StringReplacer
        Public Shared Function Replace(text As Object, find As Object, replacement As Object) As String
            Return Strings.Replace(CStr(text), CStr(find), CStr(replacement))
        End Function
    End Class
End Namespace
