Namespace Global.App
    Public NotInheritable Class ValueSubtractor
        Public Shared Function Subtract(left As Object, right As Object) As Object
            ' Applies late-bound - with strings converted to numbers, so "5" - 2 gives 3.
            Return left - right
        End Function
    End Class
End Namespace
