Namespace Global.App
    ''' <summary>
    ''' Concat and Append join their values with &amp;, but Join uses +, which adds numbers. So
    ''' Join(1, 2) gives 3 while Concat(1, 2) gives "12".
    ''' </summary>
    Public NotInheritable Class StringJoiner
        Public Shared Function Join(left As Object, right As Object) As Object
            Return left + right
        End Function
        Public Shared Function Concat(left As Object, right As Object) As Object
            Return left & right
        End Function
        Public Shared Function Append(left As Object, right As Object) As Object
            Return left & right
        End Function
    End Class
End Namespace
