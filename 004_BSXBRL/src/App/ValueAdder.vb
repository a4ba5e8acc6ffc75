Namespace Global.App
    Public NotInheritable Class ValueAdder
        ''' <summary>
        ''' Applies late-bound + by VB rules, so 2 + 3 gives 5 and "a" + "b" gives "ab"; Add is
        ''' identical.
        ''' </summary>
        Public Shared Function Combine(left As Object, right As Object) As Object
            Return left + right
        End Function
        Public Shared Function Add(left As Object, right As Object) As Object
            Return left + right
        End Function
    End Class
End Namespace
