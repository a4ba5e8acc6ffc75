Namespace Global.App
    ''' <summary>
    ''' Joins two values as text with &amp;, so 1 and 2 give "12".
    ''' </summary>
    Public NotInheritable Class StringJoiner2
        Public Shared Function Join(left As Object, right As Object) As Object
            Return left & right
        End Function
    End Class
End Namespace
