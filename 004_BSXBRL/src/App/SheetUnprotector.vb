Namespace Global.App
    ''' <summary>
    ''' Calls the sheet's Unprotect with the password and returns its result as a Boolean.
    ''' </summary>
    Public NotInheritable Class SheetUnprotector
        Public Shared Function Unprotect(sheet As Object, password As Object) As Boolean
            Return sheet.Unprotect(password)
        End Function
    End Class
End Namespace
