Namespace Global.App
    Public NotInheritable Class SheetStateChecker
        ''' <summary>
        ''' Compares references: True only for the very same object, or when both are Nothing.
        ''' </summary>
        Public Shared Function IsCurrent(left As Object, right As Object) As Boolean
            Return left Is right
        End Function
    End Class
End Namespace
