Namespace Global.App
    Public NotInheritable Class SheetProtectionChecker
        ''' <summary>
        ''' Reads IsProtected and converts the result to Boolean on return.
        ''' </summary>
        Public Shared Function IsProtected(sheet As Object) As Boolean
            Return sheet.IsProtected
        End Function
    End Class
End Namespace
