Namespace Global.App
    Public NotInheritable Class WidthAdder
        Public Shared Function Add(left As Object, right As Object) As Object
            ' Applies late-bound + by VB rules, so two strings are joined rather than added.
            Return left + right
        End Function
    End Class
End Namespace
